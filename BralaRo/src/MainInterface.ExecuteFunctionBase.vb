' Turns command strings from menus, toolbars, the actions tree and forms into actions on the map
' control MainForm.ShArcMF, mostly through DoCommandID, TNLexecute text commands and TNLrequest
' queries. ExecuteFunction opens recent projects itself and otherwise offers the command to the
' FRA handler, then the MadCat handler, then ExecuteFunction_Base, showing an error only when all
' three decline. ExecuteFunction_Base returns True for every command it knows, even after a cancel
' or a failed precondition, and False only for unknown ones. Branches share module state such as
' CurTheme, Settings, Pro.VELMELIN, GoogleInterface and the legend type, and some call the
' dispatchers again. Option Compare Text makes every = and Select Case string test
' case-insensitive, which the mixed-case labels rely on.
Option Compare Text

Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.GeoVIS.Servizio
Imports BralaRo.GeoVIS.Project
Imports System.IO
Imports System.Data.OleDb
Imports BralaRo.VELMELIN
Imports BralaRo.GeoVIS.Theme
Imports QUARELIO
Imports BralaRo.GeoVIS
Imports BralaRo.GeoVIS.Setup

Partial Module MainInterface

#Region " Area dei comandi speciali "

    ' *****************************************************************************************************************************************************
    ' *****************************************************************************************************************************************************
    ' ********************************************** CODICE DI ESECUZIONE COMANDO APPLICATIVO BASE ********************************************************
    ' *****************************************************************************************************************************************************
    ' *****************************************************************************************************************************************************

    ''' <summary>
    ''' Runs a command of a menu, a toolbar, the actions tree or a form: the FRA, MadCat and base
    ''' handlers are asked in turn until one knows it. Source tells where the command comes from;
    ''' a recent-project item (LOPRpreviousProjectN) gives there the path of the project to open.
    ''' </summary>
    Public Sub ExecuteFunction(ByVal Cmd As String, ByVal Source As String)
        ' Option Compare Text makes this prefix test case-insensitive. The 19 characters are
        ' exactly "LOPRpreviousProject", so any numbered item such as LOPRpreviousProject4 lands
        ' here, and only Source, never the suffix, decides which file is loaded.
        If Mid(Cmd, 1, 19) = "LOPRpreviousProject" Then
            ' The wait cursor is put back to default after the attempt, whether loading succeeded
            ' or not.
            Cursor.Current = Cursors.WaitCursor
            If LoadGeoVisProject(Source, False, True) Then
                ' After a successful load the main layer becomes the active theme, and the project
                ' is marked unmodified because nothing has been changed since it was read.
                SetActiveTheme(ThemeActivationType.Direct, Settings.LayerMain, True, True, True, True, False)
                SetProjectModified(False)
            End If
            Cursor.Current = Cursors.Default
        ElseIf ExecuteFunction_FRA(Cmd) Then
        ElseIf ExecuteFunction_MadCat(Cmd) Then
        ElseIf Not ExecuteFunction_Base(Cmd) Then
            ' Reached only when the FRA, MadCat and base handlers have all returned False; Source
            ' is shown with the command to tell which control sent the unknown name.
            MsgBox(My.Resources.ErrorFunctionNotDefined & ": " & Cmd & " (" & Source & ")")
        End If
    End Sub

    ''' <summary>
    ''' Returns True for every command that matches one of its Case labels, whatever the outcome,
    ''' cancelled dialogs and failed checks included, so ExecuteFunction never reports those as
    ''' undefined. Cmd is upper-cased for the Select, and under Option Compare Text the mixed-case
    ''' labels still match. Some branches call this function again (MULTIunique, IACTdigitstop) or
    ''' call ExecuteFunction (LCCSchangeSettings) to reuse their steps.
    ''' </summary>
    Public Function ExecuteFunction_Base(ByVal Cmd As String) As Boolean
        ' Starting value only: Case Else sets False itself, and every other branch ends with True,
        ' either just before an Exit Function or at the end of the Select.
        ExecuteFunction_Base = False
        '---------------------------------
        Select Case UCase(Cmd)

            ' An empty command is accepted as known and does nothing, so an empty tag is never
            ' reported as an undefined function.
            Case ""

            Case "APPLGeoVIStools"
                ' The four APPL commands rebuild the whole interface for one application profile
                ' through ResetInterfaccia, each with False as its second argument.
                ResetInterfaccia(InterfaceType.GeoVIS, False)

            Case "APPLMAPtools"
                ResetInterfaccia(InterfaceType.MAP, False)

            Case "APPLMADtools"
                ResetInterfaccia(InterfaceType.MadCat, False)

            Case "APPLFRAtools"
                ResetInterfaccia(InterfaceType.FRA, False)

            Case "GENEpageSetup"
                ' Page setup goes through a command ID. Printer setup, preview and print are text
                ' commands, and preview and print differ only in the YES or NO argument of PRINT.
                MainForm.ShArcMF.DoCommandID(CMD_PAGESETUP)

            Case "GENEprinterSetup"
                MainForm.ShArcMF.TNLexecute("PRINT_SETUP")

            Case "GENEprintPreview"
                MainForm.ShArcMF.TNLexecute("PRINT YES")

            Case "GENEprint"
                MainForm.ShArcMF.TNLexecute("PRINT NO")

            Case "GENEhistory"
                ' genShowHtml takes the page to open from the Tag of its browser control: here the
                ' %%BROWSER%% marker followed by History.txt in the user data folder. The viewer
                ' is shown modally over MainForm.
                genShowHtml.WebBrowserHtml.Tag = "%%BROWSER%%" & Settings.DirUserData & "History.txt"
                genShowHtml.ShowDialog(MainForm)

            Case "GENEexit"
                ' The control reports unsaved changes as the string "1". In that case CloseProject
                ' decides, and a False result abandons the exit while still counting the command
                ' as handled.
                If CStr(MainForm.ShArcMF.TNLrequest("PROJECT_MODIFIED")) = "1" Then
                    '--------------------------------------------------------------
                    If CloseProject() = False Then ExecuteFunction_Base = True : Exit Function
                End If
                SetProjectModified(False)
                ' The modified flag is cleared before the form closes. End then stops the process,
                ' so for GENEexit nothing after this point runs, not even the final True.
                MainForm.Close()
                End

            ' Options are edited in a modal dialog owned by MainForm. Nothing is reapplied here
            ' after the dialog closes.
            Case "GENEoptions"
                '#####################################################################
                Call genOptions.ShowDialog(MainForm)
                '#####################################################################

            Case "MULTIunique"
                ' Leaving a split view. Before the mode changes, VELMELIN legends fall back to a
                ' single VELMELIN legend and any other legend to a standard single legend.
                If MainForm.ShArcMultiViewerMain.ViewMode = MultiViewerMode.SplitBoth Or MainForm.ShArcMultiViewerMain.ViewMode = MultiViewerMode.SplitHorizontal Or MainForm.ShArcMultiViewerMain.ViewMode = MultiViewerMode.SplitVertical Then
                    If General.VELMELINCurLegendType = General.VELMELINLegendType.VelmelinSingle Or General.VELMELINCurLegendType = General.VELMELINLegendType.VelmelinMultiple Then LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINLegendType.VelmelinSingle, "") Else LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINLegendType.StandardSingle, "")
                End If
                '############################################################################

                '########################################################################################################################################################
                MainForm.ShArcMultiViewerMain.ViewMode = MultiViewerMode.SingleView
                '########################################################################################################################################################

                ToolbarAdd(ActionsTreeGetWindowList, "MadCatLoadRasterData", True)
                ' The themes manager is rebuilt for the active view only while it is open, after
                ' the layout change and the toolbar entry.
                If madThemesManager.Visible Then madThemesManager.ResetInterfaccia(ActiveViewIndex, True)

            ' Left/right layout: the mode applied below is SplitVertical, and the raster loader
            ' entry MadCatLoadRasterDataHorizontal is added to the toolbar afterwards.
            Case "MULTIhorizontal" 'LEFT RIGHT VIEW
                ' With a multiple VELMELIN legend, only active indexes 0 and 2 fit this layout.
                ' Any other index, say 1 or 3, gets the message and a single legend is reloaded,
                ' and the split is then applied anyway.
                If General.VELMELINCurLegendType = General.VELMELINLegendType.VelmelinMultiple And (Pro.VELMELIN.GetIndexActive <> 0 And Pro.VELMELIN.GetIndexActive <> 2) Then
                    '#####################################################################################################################
                    MsgBox(My.Resources.ErrorHorizontalOnly1and2)
                    ' Inside this branch the legend type is VelmelinMultiple, so the first test
                    ' holds and the VelmelinSingle legend is the one loaded.
                    If General.VELMELINCurLegendType = General.VELMELINLegendType.VelmelinSingle Or General.VELMELINCurLegendType = General.VELMELINLegendType.VelmelinMultiple Then LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINLegendType.VelmelinSingle, "") Else LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINLegendType.StandardSingle, "")
                End If

                '########################################################################################################################################################
                MainForm.ShArcMultiViewerMain.ViewMode = MultiViewerMode.SplitVertical
                '########################################################################################################################################################

                ToolbarAdd(ActionsTreeGetWindowList, "MadCatLoadRasterDataHorizontal", True)
                If madThemesManager.Visible Then madThemesManager.ResetInterfaccia(ActiveViewIndex, True)

            Case "MULTIvertical"
                ' MULTIvertical applies SplitHorizontal. With a multiple legend, only active
                ' indexes 0 and 1 are accepted: index 2 or 3 shows the message and reloads a
                ' single legend before the split.
                If General.VELMELINCurLegendType = General.VELMELINLegendType.VelmelinMultiple And (Pro.VELMELIN.GetIndexActive <> 0 And Pro.VELMELIN.GetIndexActive <> 1) Then
                    '#####################################################################################################################
                    MsgBox(My.Resources.ErrorVerticalOnly1and3)
                    ' As in the left/right case, the multiple type in this branch makes this
                    ' reload the VelmelinSingle legend.
                    If General.VELMELINCurLegendType = General.VELMELINLegendType.VelmelinSingle Or General.VELMELINCurLegendType = General.VELMELINLegendType.VelmelinMultiple Then LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINLegendType.VelmelinSingle, "") Else LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINLegendType.StandardSingle, "")
                End If

                '########################################################################################################################################################
                MainForm.ShArcMultiViewerMain.ViewMode = MultiViewerMode.SplitHorizontal
                '########################################################################################################################################################

                ToolbarAdd(ActionsTreeGetWindowList, "MadCatLoadRasterDataVertical", True)
                If madThemesManager.Visible Then madThemesManager.ResetInterfaccia(ActiveViewIndex, True)

            ' No legend check is made for the four-way split, so whatever index is active is kept.
            Case "MULTIfour"
                '########################################################################################################################################################
                MainForm.ShArcMultiViewerMain.ViewMode = MultiViewerMode.SplitBoth
                '########################################################################################################################################################
                ToolbarAdd(ActionsTreeGetWindowList, "MadCatLoadRasterDataFour", True)
                If madThemesManager.Visible Then madThemesManager.ResetInterfaccia(ActiveViewIndex, True)

            Case "MULTIsyncronize"
                ' LinkedViewersSameCellSize acts on the linked viewers. Each viewer's link flag is
                ' therefore saved, all four are linked for the call, and each flag is restored
                ' afterwards, so the user's own link choices survive. Items 0 to 3 are accessed,
                ' so the multi-viewer must hold four viewers.
                Dim v0 As Boolean = MainForm.ShArcMultiViewerMain.Item(0).IsLinked
                Dim v1 As Boolean = MainForm.ShArcMultiViewerMain.Item(1).IsLinked
                Dim v2 As Boolean = MainForm.ShArcMultiViewerMain.Item(2).IsLinked
                Dim v3 As Boolean = MainForm.ShArcMultiViewerMain.Item(3).IsLinked
                MainForm.ShArcMultiViewerMain.Item(0).IsLinked = True
                MainForm.ShArcMultiViewerMain.Item(1).IsLinked = True
                MainForm.ShArcMultiViewerMain.Item(2).IsLinked = True
                MainForm.ShArcMultiViewerMain.Item(3).IsLinked = True
                ' Only at this point, with every viewer linked, are the cell sizes equalised
                ' across all four.
                MainForm.ShArcMultiViewerMain.LinkedViewersSameCellSize()
                MainForm.ShArcMultiViewerMain.Item(0).IsLinked = v0
                MainForm.ShArcMultiViewerMain.Item(1).IsLinked = v1
                MainForm.ShArcMultiViewerMain.Item(2).IsLinked = v2
                MainForm.ShArcMultiViewerMain.Item(3).IsLinked = v3

            Case "PROJnew"
                Cursor.Current = Cursors.WaitCursor
                ' On success the main layer is activated and the new project marked unmodified, as
                ' after loading. The cursor is reset in both outcomes.
                If NewProject(True, "", False) Then
                    '----------------------------------------------
                    SetActiveTheme(ThemeActivationType.Direct, Settings.LayerMain, True, True, True, True, False)
                    SetProjectModified(False)
                End If
                Cursor.Current = Cursors.Default

            Case "PROJopen"
                Cursor.Current = Cursors.WaitCursor
                ' Opening passes an empty path with True as its second argument, whereas the
                ' recent-project path passes Source and False. Success activates the main layer
                ' and clears the modified flag.
                If LoadGeoVisProject("", True, True, False) Then
                    '-----------------------------------------------
                    SetActiveTheme(ThemeActivationType.Direct, Settings.LayerMain, True, True, True, True, False)
                    SetProjectModified(False)
                End If
                Cursor.Current = Cursors.Default

            Case "PROJsave"
                Cursor.Current = Cursors.WaitCursor
                ' Save and save-as share SaveGeoVisProject with an empty path and differ only in
                ' the second argument. Only a successful save clears the modified flag.
                If SaveGeoVisProject("", False) Then SetProjectModified(False)
                Cursor.Current = Cursors.Default

            Case "PROJsaveas"
                Cursor.Current = Cursors.WaitCursor
                If SaveGeoVisProject("", True) Then SetProjectModified(False)
                Cursor.Current = Cursors.Default

            Case "IACTcut"
                ' Cut, copy and paste act on the map control's current selection through its
                ' command IDs.
                MainForm.ShArcMF.DoCommandID(CMD_CUT)

            Case "IACTcopy"
                MainForm.ShArcMF.DoCommandID(CMD_COPY)

            Case "IACTpaste"
                MainForm.ShArcMF.DoCommandID(CMD_PASTE)

            Case "IACTdelete"
                ' Auto lets FeaturesDelete choose the feature kind, whereas POLSdel forces
                ' polygons.
                Call FeaturesDelete(FeatureTypeToDel.Auto)

            Case "IACTdigitStop"
                ' While the Google interface is active, stopping digitizing also leaves that mode:
                ' the flag is cleared and the interaction state reset to tnNone. Otherwise only
                ' DIGIT_STOP is sent.
                If GoogleInterface Then
                    '---------------
                    GoogleInterface = False
                    MainForm.ShArcMF.TNLexecute("DIGIT_STOP")
                    ManageInteractState(ShArcStateEnum.tnNone, False)
                Else
                    '---------------
                    MainForm.ShArcMF.TNLexecute("DIGIT_STOP")
                End If

            Case "GENEundo"
                ' Undo and redo are delegated to the control's own history through command IDs.
                MainForm.ShArcMF.DoCommandID(CMD_UNDO)

            Case "GENEredo"
                MainForm.ShArcMF.DoCommandID(CMD_REDO)

            Case "GOGLshow"
                ' Toggle driven by the control's answer, "1" when the interface is open. Closing
                ' turns it off, re-enables the multi-view commands if GoogleLimitation had
                ' disabled them, disables the Google-only tools and returns to the zoom-rectangle
                ' tool with its button checked.
                If CStr(MainForm.ShArcMF.TNLrequest("GOOGLE_INTERFACE_ISOPEN")) = "1" Then
                    '--------------------------------------------------------------------
                    MainForm.ShArcMF.TNLexecute("GOOGLE_INTERFACE OFF")
                    GoogleInterface = False
                    If GoogleLimitation Then
                        ToolMenuEnable("MULTIunique", True)
                        ToolMenuEnable("MULTIhorizontal", True)
                        ToolMenuEnable("MULTIvertical", True)
                        ToolMenuEnable("MULTIfour", True)
                        ToolMenuEnable("MULTIsyncronize", True)
                    End If
                    ToolMenuEnable("GOGLfind", False)
                    ToolMenuEnable("GOGLmode", False)
                    ToolMenuEnable("GOGLalpha", False)
                    ToolMenuEnable("GOGLlight", False)
                    ToolMenuEnable("GOGLheavy", False)
                    MainForm.ShArcMF.DoCommandID(CMD_ZOOMRECT)
                    ToolMenuCheck("ZOOMrect", True)
                Else
                    ' Opening under GoogleLimitation first forces a single view through the
                    ' MULTIunique branch, legend fallback included, and then disables every
                    ' multi-view command until the interface is closed again.
                    If GoogleLimitation Then
                        If MainForm.ShArcMultiViewerMain.ViewMode <> MultiViewerMode.SingleView Then
                            ExecuteFunction_Base("MULTIunique")
                            ToolMenuCheck("MULTIunique", True)
                        End If
                        ToolMenuEnable("MULTIunique", False)
                        ToolMenuEnable("MULTIhorizontal", False)
                        ToolMenuEnable("MULTIvertical", False)
                        ToolMenuEnable("MULTIfour", False)
                        ToolMenuEnable("MULTIsyncronize", False)
                    End If
                    ' The interface is then opened at the default transparency GoogleAlphaDef, its
                    ' tools are enabled, and the interaction status is set to DEFAULT with the
                    ' mode button checked.
                    MainForm.ShArcMF.TNLexecute("GOOGLE_INTERFACE ON")
                    GoogleInterface = True
                    MainForm.ShArcMF.TNLexecute("GOOGLE_ALPHA " & GoogleAlphaDef)
                    ToolMenuEnable("GOGLfind", True)
                    ToolMenuEnable("GOGLmode", True)
                    ToolMenuEnable("GOGLalpha", True)
                    ToolMenuEnable("GOGLlight", True)
                    ToolMenuEnable("GOGLheavy", True)
                    MainForm.ShArcMF.TNLexecute("GOOGLE_INTERACT_STATUS DEFAULT")
                    ToolMenuCheck("GOGLmode", True)
                End If

            Case "GOGLmode"
                ' GOGLmode first opens the interface when it is closed, with the same single-view
                ' limitation as GOGLshow, but leaves the GoogleInterface flag to the block below.
                If CStr(MainForm.ShArcMF.TNLrequest("GOOGLE_INTERFACE_ISOPEN")) = "0" Then
                    '----------------------------------------------------------------
                    If GoogleLimitation Then
                        If MainForm.ShArcMultiViewerMain.ViewMode <> MultiViewerMode.SingleView Then
                            ExecuteFunction_Base("MULTIunique")
                            ToolMenuCheck("MULTIunique", True)
                        End If
                        ToolMenuEnable("MULTIunique", False)
                        ToolMenuEnable("MULTIhorizontal", False)
                        ToolMenuEnable("MULTIvertical", False)
                        ToolMenuEnable("MULTIfour", False)
                        ToolMenuEnable("MULTIsyncronize", False)
                    End If
                    MainForm.ShArcMF.TNLexecute("GOOGLE_INTERFACE ON")
                    ToolMenuEnable("GOGLfind", True)
                    ToolMenuEnable("GOGLalpha", True)
                    ToolMenuEnable("GOGLlight", True)
                    ToolMenuEnable("GOGLheavy", True)
                    ToolMenuCheck("GOGLshow", True)
                End If
                ' Entering the mode happens only when not already in it. The flag is set, and the
                ' application state becomes appGoogle only if no other tool was active (tnNone).
                ' Otherwise the current tool state is kept and only the control's status changes.
                If GoogleInterface = False Then
                    '------------------------
                    GoogleInterface = True
                    Select Case GetCurrentInteractState()
                        Case Is = ShArcStateEnum.tnNone
                            MainForm.ShArcMF.TNLexecute("GOOGLE_INTERACT_STATUS DEFAULT")
                            ManageInteractState(ShArcStateEnum.appGoogle, False)
                        Case Else
                            MainForm.ShArcMF.TNLexecute("GOOGLE_INTERACT_STATUS DEFAULT")
                    End Select
                    MainForm.ShArcMF.TNLexecute("GOOGLE_ALPHA " & GoogleAlphaDef)
                End If

            Case "GOGLfind"
                MainForm.ShArcMF.DoCommandID(CMD_GOOGLE_FIND)

            Case "GOGLalpha"
                MainForm.ShArcMF.DoCommandID(CMD_GOOGLE_ALPHA)

            Case "GOGLlight"
                ' Alpha is read back as text and converted with CInt, so a non-numeric answer
                ' throws. Lighter means 10 less, floored at 0: 35 gives 25 and 7 gives 0.
                Dim tmpVal As Integer : tmpVal = CInt(MainForm.ShArcMF.TNLrequest("GOOGLE_ALPHA"))
                If tmpVal > 10 Then
                    '--------------
                    tmpVal = tmpVal - 10
                Else
                    '--------------
                    tmpVal = 0
                End If
                MainForm.ShArcMF.TNLexecute("GOOGLE_ALPHA " & tmpVal)

            Case "GOGLheavy"
                Dim tmpVal As Integer : tmpVal = CInt(MainForm.ShArcMF.TNLrequest("GOOGLE_ALPHA"))
                ' Heavier means 10 more, capped at 255: 230 gives 240, 244 gives 254, and 245 or
                ' above gives 255.
                If tmpVal < 245 Then
                    '---------------
                    tmpVal = tmpVal + 10
                Else
                    '---------------
                    tmpVal = 255
                End If
                MainForm.ShArcMF.TNLexecute("GOOGLE_ALPHA " & tmpVal)

            Case "GOGLsegment"
                ' Segmentation captures from the Google view, so the interface must be open. The
                ' check returns True after its message, so the command is not also reported as
                ' unknown.
                If CStr(MainForm.ShArcMF.TNLrequest("GOOGLE_INTERFACE_ISOPEN")) = "0" Then
                    '----------------------------------------------------------------
                    MsgBox(My.Resources.ErrorStartGoogleBeforeContinue, MsgBoxStyle.Exclamation)
                    ExecuteFunction_Base = True
                    Exit Function
                End If
                ' After the OK/Cancel confirmation, the segmentation dialog runs. On OK its Tag is
                ' appended unchanged after the current theme name written between | delimiters,
                ' and the views are refreshed.
                If MsgBox(My.Resources.GoogleSegmentation, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    '-----------------------------------------------------------------------------------
                    ExecuteFunction_Base = True
                    Exit Function
                Else
                    If madGoogleSegmentation.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        MainForm.ShArcMF.TNLexecute("GOOGLE_CAPTURE2POLYGON |" & CurTheme & "| " & madGoogleSegmentation.Tag)
                        MainForm.ShArcMultiViewerMain.Refresh()
                    End If
                End If

            Case "GOGLexportView"
                ' Exporting the view also needs the interface open. The chosen file path is
                ' wrapped in | delimiters, as theme names are elsewhere in these commands.
                If CStr(MainForm.ShArcMF.TNLrequest("GOOGLE_INTERFACE_ISOPEN")) = "0" Then
                    '----------------------------------------------------------------
                    MsgBox(My.Resources.ErrorStartGoogleBeforeContinue, MsgBoxStyle.Exclamation)
                    ExecuteFunction_Base = True
                    Exit Function
                End If
                MainForm.SaveFileDialog1.Filter = My.Resources.FilterRaster
                MainForm.SaveFileDialog1.OverwritePrompt = True
                If MainForm.SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    MainForm.ShArcMF.TNLexecute("GOOGLE_CAPTURE2RASTER |" & MainForm.SaveFileDialog1.FileName & "|")
                Else
                    ' A cancelled file dialog only beeps.
                    Interaction.Beep()
                End If

            Case "PROJcoordConv"
                MainForm.ShArcMF.DoCommandID(CMD_COORDCONV)

            Case "PROJcoordTraslate"
                ' Translate first stops any digitizing exactly as IACTdigitStop does, leaving
                ' Google mode if it was active. It then resets the cursor before starting the
                ' interactive tool.
                If GoogleInterface Then
                    '---------------
                    GoogleInterface = False
                    MainForm.ShArcMF.TNLexecute("DIGIT_STOP")
                    ManageInteractState(ShArcStateEnum.tnNone, False)
                Else
                    '---------------
                    MainForm.ShArcMF.TNLexecute("DIGIT_STOP")
                End If
                MainForm.ShArcMF.TNLexecute("SET_CURSOR")
                MainForm.ShArcMF.DoCommandID(CMD_TRASLA)

            Case "PROJcoordRotate"
                ' Same preparation as translate, followed by the rotate tool.
                If GoogleInterface Then
                    '---------------
                    GoogleInterface = False
                    MainForm.ShArcMF.TNLexecute("DIGIT_STOP")
                    ManageInteractState(ShArcStateEnum.tnNone, False)
                Else
                    '---------------
                    MainForm.ShArcMF.TNLexecute("DIGIT_STOP")
                End If
                MainForm.ShArcMF.TNLexecute("SET_CURSOR")
                MainForm.ShArcMF.DoCommandID(CMD_RUOTA)

            Case "ZOOMALL"
                MainForm.ShArcMF.DoCommandID(CMD_ZOOMALL)

            Case "ZOOMSELECT"
                MainForm.ShArcMF.DoCommandID(CMD_ZOOMSELECT)

            Case "ZOOMIN"
                MainForm.ShArcMF.DoCommandID(CMD_ZOOMINCENTER)

            Case "ZOOMOUT"
                MainForm.ShArcMF.DoCommandID(CMD_ZOOMOUTCENTER)

            Case "ZOOMSCALE"
                MainForm.ShArcMF.DoCommandID(CMD_ZOOMSCALE)

            Case "ZOOMBACK"
                ' Back and next are handled by the module procedures ZoomBack and ZoomNext rather
                ' than by a control command ID.
                ZoomBack()

            Case "ZOOMNEXT"
                ZoomNext()

            Case "ZOOMREDRAW"
                ' Redraw refreshes all viewers and then gives focus back to the main form.
                MainForm.ShArcMultiViewerMain.Refresh()
                MainForm.Focus()

            Case "ZOOMRECT"
                MainForm.ShArcMF.DoCommandID(CMD_ZOOMRECT)

            Case "ZOOMPAN"
                MainForm.ShArcMF.DoCommandID(CMD_ZOOMPAN)

            Case "ZOOMINOUT"
                MainForm.ShArcMF.DoCommandID(CMD_ZOOMINOUT)

            ' Panning shifts the current extent by one tenth of its span in one direction and
            ' keeps its size.
            Case "ZOOMpanN", "ZOOMpanE", "ZOOMpanS", "ZOOMpanW"
                Dim Extremes() As String
                ' The extent arrives as text holding four numbers separated by runs of spaces.
                Dim tmpString As String = MainForm.ShArcMF.TNLrequest("ZOOM_CURREXTREME")
                ' Successive replacements shrink the runs of spaces. A run of five becomes two
                ' after the first pass and one after the third. A run of seven becomes four, then
                ' two, then one. Split then sees one space between values.
                tmpString = Replace(tmpString, "    ", " ")
                tmpString = Replace(tmpString, "   ", " ")
                tmpString = Replace(tmpString, "  ", " ")
                tmpString = Replace(tmpString, "  ", " ")
                Extremes = Split(Trim(tmpString), " ")
                ' Step = (Extremes(2) - Extremes(0)) / 10. CStr follows the current culture, so a
                ' decimal comma is turned back into the dot that Val reads. For an extent 100 200
                ' 300 400 the step is 20.
                tmpString = Replace(CStr((Val(Extremes(2)) - Val(Extremes(0))) / 10), ",", ".")
                ' Option Compare Text makes this inner Select on the raw Cmd case-insensitive too.
                Select Case Cmd
                    Case "ZOOMpanN"
                        ' North adds the step to the second and fourth values, so 100 200 300 400
                        ' becomes 100 220 300 420. Untouched values are sent back exactly as
                        ' received.
                        MainForm.ShArcMF.TNLexecute("ZOOM_WINDOW " & _
                                                        Extremes(0) & " " & _
                                                        Replace(CStr(Val(Extremes(1)) + Val(tmpString)), ",", ".") & " " & _
                                                        Extremes(2) & " " & _
                                                        Replace(CStr(Val(Extremes(3)) + Val(tmpString)), ",", ".")
                                                    )
                    Case "ZOOMpanE"
                        ' East adds the step to the first and third values: 100 200 300 400
                        ' becomes 120 200 320 400.
                        MainForm.ShArcMF.TNLexecute("ZOOM_WINDOW " & _
                                                        Replace(CStr(Val(Extremes(0)) + Val(tmpString)), ",", ".") & " " & _
                                                        Extremes(1) & " " & _
                                                        Replace(CStr(Val(Extremes(2)) + Val(tmpString)), ",", ".") & " " & _
                                                        Extremes(3)
                                                    )
                    Case "ZOOMpanS"
                        ' South subtracts the step from the second and fourth values: 100 200 300
                        ' 400 becomes 100 180 300 380.
                        MainForm.ShArcMF.TNLexecute("ZOOM_WINDOW " & _
                                                        Extremes(0) & " " & _
                                                        Replace(CStr(Val(Extremes(1)) - Val(tmpString)), ",", ".") & " " & _
                                                        Extremes(2) & " " & _
                                                        Replace(CStr(Val(Extremes(3)) - Val(tmpString)), ",", ".")
                                                    )
                    Case "ZOOMpanW"
                        ' West subtracts the step from the first and third values: 100 200 300 400
                        ' becomes 80 200 280 400.
                        MainForm.ShArcMF.TNLexecute("ZOOM_WINDOW " & _
                                                        Replace(CStr(Val(Extremes(0)) - Val(tmpString)), ",", ".") & " " & _
                                                        Extremes(1) & " " & _
                                                        Replace(CStr(Val(Extremes(2)) - Val(tmpString)), ",", ".") & " " & _
                                                        Extremes(3)
                                                    )
                End Select

            Case "MEASDIST"
                ' Distance, rectangle and polygon measuring are interactive tools of the map
                ' control, started by command ID.
                MainForm.ShArcMF.DoCommandID(CMD_MISURALINEA)

            Case "MEASRECT"
                MainForm.ShArcMF.DoCommandID(CMD_MISURARECT)

            Case "MEASPOLY"
                MainForm.ShArcMF.DoCommandID(CMD_MISURAPOLY)

            Case "IACTidentify"
                ' Identify also moves the application's own interaction state to tnIdentify, which
                ' Find does not do.
                MainForm.ShArcMF.DoCommandID(CMD_IDENTIFY)
                ManageInteractState(ShArcStateEnum.tnIdentify, False)

            Case "IACTfind"
                MainForm.ShArcMF.DoCommandID(CMD_FIND)

            Case "PROJgeneralInformation"
                MainForm.ShArcMF.DoCommandID(CMD_PROJECTSTATUS)

            Case "PROJhistory"
                ' Project history is History.txt inside the project folder, shown in the same
                ' viewer as the general history.
                genShowHtml.WebBrowserHtml.Tag = "%%BROWSER%%" & Settings.ProjectFolder & "\History.txt"
                genShowHtml.ShowDialog(MainForm)

            Case "PROJprojectOptions"
                MainForm.ShArcMF.DoCommandID(CMD_PROJECTPROPERTIES)

            Case "PROJdefaultColors"
                ' Answering No leaves the colours unchanged. FlagSymbologyEdited is cleared first,
                ' so only an edit made during CMD_DEFAULTCOLORS reloads the standard legend. The
                ' main layer then also gets its fill type updated from that legend.
                If MsgBox(My.Resources.InfoVelmelinFormUnlinked, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    '-----------------------------------------------------------------------------------------
                    ExecuteFunction_Base = True
                    Exit Function
                End If
                FlagSymbologyEdited = False
                MainForm.ShArcMF.DoCommandID(CMD_DEFAULTCOLORS)
                If FlagSymbologyEdited Then
                    '-----------------------------------------
                    LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINLegendType.StandardSingle, "")
                    If CurTheme = Settings.LayerMain Then LegendSetFillTypeFromLegend(CurTheme)
                End If

            Case "PROJdrawingAndEditingOptions"
                MainForm.ShArcMF.DoCommandID(CMD_THEMEOPTIONS)

            Case "PROJmagicWandOptions"
                ' Magic-wand settings need a visible raster in the active view. After the settings
                ' dialog, the theme is re-activated with ThemeActivationType.ByCombo.
                If ActiveVisibleRasterTheme(ActiveViewIndex) = False Then
                    '---------------------------------------------------
                    MsgBox(My.Resources.ErrorNoRasterVisible)
                Else
                    '-----------------------------------------
                    MainForm.ShArcMF.DoCommandID(CMD_POLYWANDSETTINGS)
                    SetActiveTheme(ThemeActivationType.ByCombo, "", True, True, True, True, False)
                End If

            Case "PROJcoordinateVisualization"
                MainForm.ShArcMF.TNLexecute("STATUSBAR_COORDINATE_SETUP")

            Case "PROJvisualizationAdvanced"
                ' The control reports the advanced mode as a number. A value of 1 switches it off,
                ' any other value switches it on, and the views are redrawn either way.
                If CDbl(MainForm.ShArcMF.TNLrequest("PROJECT_ADVANCED")) = 1 Then
                    '-----------------------------------------------------------
                    MainForm.ShArcMF.TNLexecute("PROJECT_SETADVANCED OFF")
                Else
                    '------------------------------------------------------
                    MainForm.ShArcMF.TNLexecute("PROJECT_SETADVANCED ON")
                End If
                MainForm.ShArcMultiViewerMain.Refresh()

            Case "GENEtoggleWinThemes"
                ' The themes manager is a modeless window owned by MainForm. After showing it,
                ' focus returns to the map control so map tools keep working.
                If madThemesManager.Visible Then
                    '---------------------------
                    madThemesManager.Close()
                Else
                    '---------------------------
                    madThemesManager.Show(MainForm)
                    MainForm.ShArcMF.Focus()
                End If

            Case "GENEtoggleActionsTree"
                ' Collapsing Panel1 of the split container hides the actions tree; the flag is
                ' simply inverted each time.
                MainForm.SplitContainer1.Panel1Collapsed = Not MainForm.SplitContainer1.Panel1Collapsed

            ' Both commands end in the legend editor. CREATE first copies the support template
            ' VELMELIN.leg to a new user file; EDIT works on the loaded legend, and only when it is
            ' user defined. Either way the current legend is unloaded before editing and loaded
            ' again afterwards.
            Case "LCCSstyleCREATE", "LCCSstyleEDIT"
                ' LegendPath and originalFile are Object variables holding strings. Both start
                ' empty, so the empty test after the two branches catches an EDIT that finds no
                ' legend path.
                Dim LegendPath As Object : LegendPath = ""
                Dim originalFile As Object : originalFile = ""
                Dim tmpFile As String
                If UCase(Cmd) = "LCCSstyleCREATE" Then
                    '--------------------------------------------------------------
                    'CREAZIONE NUOVO FILE DI LEGENDA A PARTIRE DA LEGENDA STANDARD
                    'COPIO IL FILE "TYPE.LEG" IN LEGENDA.LEG (ED APRO SUCCESSIVAMENTE IL FILE.
                    tmpFile = Settings.DirSupport & "VELMELIN.leg"
                    ' The template VELMELIN.leg must exist in the support folder. Otherwise the
                    ' setup is reported as broken and nothing is created.
                    If File.Exists(tmpFile) = False Then
                        '-------------------------------------
                        MsgBox(My.Resources.ErrorSetupProblems & "." & vbCrLf & My.Resources.ErrorFileNotFound & ": " & tmpFile)
                        ExecuteFunction_Base = True
                        Exit Function
                    End If
                    MainForm.SaveFileDialog1.Filter = My.Resources.FilterVelmelinLegend
                    MainForm.SaveFileDialog1.OverwritePrompt = True
                    If MainForm.SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        '-------------------------------------------------------------------------
                        SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.SaveFileDialog1.FileName))
                        'CHECK SE FILE GIA' IN USO ED ESCE SUBITO PER EVITARE INGLOBIARURA...
                        If String.Compare(MainForm.SaveFileDialog1.FileName, Pro.VELMELIN.LCCSpath, True) = 0 Then
                            '-----------------------------------------------------------------------------
                            MsgBox(My.Resources.ErrorVelmelinSelectDifferentFile & vbNewLine & Pro.VELMELIN.LCCSpath)
                            ExecuteFunction_Base = True
                            Exit Function
                        End If
                        LegendPath = MainForm.SaveFileDialog1.FileName
                        ' An existing target is deleted first, because File.Copy without overwrite
                        ' throws when the destination exists. The copy is then named
                        ' UserDefinedLegend, which is the name EDIT requires.
                        If File.Exists(LegendPath) Then File.Delete(LegendPath)
                        File.Copy(tmpFile, LegendPath)
                        originalFile = "UserDefinedLegend"
                    Else
                        ExecuteFunction_Base = True
                        Exit Function
                    End If

                ElseIf UCase(Cmd) = "LCCSstyleEDIT" Then
                    '---------------------------------------------------------
                    LegendPath = Pro.VELMELIN.LCCSpath
                    originalFile = Pro.VELMELIN.LCCSlegendName
                    ' Only legends named UserDefinedLegend can be edited. Any other loaded legend
                    ' is refused with a message.
                    If Pro.VELMELIN.LCCSlegendName <> "UserDefinedLegend" Then
                        '----------------------------------------------------------------------------------------------
                        MsgBox(My.Resources.InfoVelmelinOnlyUserDefinedLegend)
                        ExecuteFunction_Base = True
                        Exit Function
                    End If
                End If
                ' Reached with an empty path when EDIT finds a user-defined name but no stored
                ' path.
                If LegendPath = "" Then
                    MsgBox(My.Resources.ErroreOpenVelmelinStyleLegendBeforeEditing)
                    ExecuteFunction_Base = True
                    Exit Function
                End If
                ' A backup is kept beside the legend by appending bak to the full name:
                ' D:\maps\My.leg becomes D:\maps\My.legbak. File.Delete does not throw when that
                ' file is absent, and it must run before File.Copy.
                tmpFile = LegendPath & "bak"
                File.Delete(tmpFile)
                File.Copy(LegendPath, tmpFile)
                ' The VELMELIN legend is unloaded and its window hidden before the three layers go
                ' back to standard legends and the editor opens.
                Pro.VELMELIN.LCCSunloadLegend(MainForm.ShArcMF)
                VelmelinLegend.Visible = False
                '------------------------------------------
                'UNLODAGGIO LEGENDA CORRENTE E PULISCO TUTTO
                LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, General.VELMELINLegendType.StandardSingle, "")
                LoadLegendSHO(Settings.LayerSamples, FeatureType.Polygons, General.VELMELINLegendType.StandardSingle, "")
                LoadLegendSHO(Settings.LayerExtra, FeatureType.Polygons, General.VELMELINLegendType.StandardSingle, "")
                '--------------------------------------------------------------------------------------------------
                velmelinEditLegend.LegendLoad(LegendPath, originalFile)
                velmelinEditLegend.ResetList()
                velmelinEditLegend.ShowDialog(MainForm)

                '---------------
                'RILOADDAGGIO...
                Select Case LegendSelection.LCCSloadLegendFromFile(MainForm.ShArcMF, LegendPath, originalFile, CurTheme, False)
                    ' Cancel from the loader leaves no VELMELIN legend, so the stored path and
                    ' name are cleared. Any result other than OK or Cancel changes nothing.
                    Case Is = Windows.Forms.DialogResult.Cancel
                        '-----------------------------------
                        Pro.VELMELIN.LCCSpath = String.Empty
                        Pro.VELMELIN.LCCSlegendName = String.Empty

                    Case Is = Windows.Forms.DialogResult.OK
                        ' On OK the VELMELIN symbology is loaded into the current theme and its fill
                        ' type refreshed. The class list and the windows are then rebuilt from the
                        ' new legend.
                        LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINLegendType.VelmelinSingle, SHOmanagement.SHOdefaultPath(True))
                        Settings.GeneralThemes.Item(CurTheme).FillType = LegendSetFillTypeFromLegend(CurTheme)
                        ClassCollection.ClassCollectionReloadFromFile("", "")
                        WindowManagement.WindowFullRebuild("", "", True, False)
                    Case Else
                End Select

            Case "LCCSstyleOPEN"
                ' A legend may be copied into Settings.ProjectFolder below, so a project path must
                ' exist before loading.
                If Settings.ProjectPath = String.Empty Then
                    MsgBox(My.Resources.ErrorSaveProjectBeforeLoadingLegend)
                    ExecuteFunction_Base = True
                    Exit Function
                End If
                MainForm.OpenFileDialog1.Filter = My.Resources.FilterVelmelinLegend
                ' Only existing files can be picked, and the file name box starts empty.
                MainForm.OpenFileDialog1.CheckFileExists = True
                MainForm.OpenFileDialog1.FileName = String.Empty
                If MainForm.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    '---------------------------------------------------------------------------------------------------------------------------------
                    SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.OpenFileDialog1.FileName))
                    Dim LegendPath As String = MainForm.OpenFileDialog1.FileName
                    Dim undefString As String = ""
                    ' The legend's folder is compared with the full project folder path,
                    ' case-insensitively under Option Compare Text. A legend already in the
                    ' project folder is loaded in place without asking.
                    If Path.GetDirectoryName(LegendPath) <> Path.GetFullPath(Settings.ProjectFolder) Then
                        '---------------------------------------------------------------------------
                        If MsgBox(My.Resources.InfoVelmelinDoYouWantToSaveLocally, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            '--------------------------------------------------------------------------------------------
                            If Path.GetExtension(LegendPath) = ".mdb" Then
                                '----------------------------------------
                                VELMELIN2procedures.CopyLegend(LegendPath, Settings.ProjectFolder, True, False)
                            Else
                                '----------------------------------------
                                Dim tmpFile As String
                                Dim destFile As String
                                ' Every file in the legend's folder that shares its base name is
                                ' copied, so Forest.leg and any other Forest.* file go to the
                                ' project folder, replacing copies already there.
                                For Each tmpFile In Directory.GetFiles(Path.GetDirectoryName(LegendPath), Path.GetFileNameWithoutExtension(LegendPath) & ".*")
                                    '-------------------------------------------------------------------------------------------------------------------------
                                    destFile = Settings.ProjectFolder & "\" & Path.GetFileName(tmpFile)
                                    File.Delete(destFile)
                                    File.Copy(tmpFile, destFile)
                                Next
                                'GESTIONE FILE SHO... CE N'E' PIU' D'UNO???
                                tmpFile = SHOmanagement.SHObesideLegendPath(LegendPath, VELMELIN3procedures.LegendInfo(LegendPath, VELMELIN3procedures.VELMELIN3legendInfoType.Name), True)
                                ' The symbology file found beside the legend is copied too. An
                                ' empty path from SHObesideLegendPath means there is none to copy.
                                If tmpFile <> String.Empty Then
                                    '------------------------
                                    destFile = Settings.ProjectFolder & "\" & Path.GetFileName(tmpFile)
                                    File.Delete(destFile)
                                    File.Copy(tmpFile, destFile)
                                End If
                            End If
                            ' From here the copy in the project folder is the one loaded,
                            ' whichever branch made it.
                            LegendPath = Settings.ProjectFolder & "\" & Path.GetFileName(LegendPath)
                        End If
                    End If
                    ' The name argument is empty here, whereas EDIT passes the stored legend name.
                    Select Case LegendSelection.LCCSloadLegendFromFile(MainForm.ShArcMF, LegendPath, undefString, CurTheme, False)
                        Case Is = Windows.Forms.DialogResult.Cancel
                            '-------------------------------------------------------------
                            Pro.VELMELIN.LCCSpath = String.Empty
                            Pro.VELMELIN.LCCSlegendName = String.Empty

                            '--------------------------------------
                            'CONTROLLO ESISTENZA FILE .sho DI BASE
                        Case Is = Windows.Forms.DialogResult.OK
                            Cursor.Current = Cursors.WaitCursor
                            Dim filePath As String = SHOmanagement.SHObesideLegendPath("", "", False)
                            ' When no .sho file exists beside the legend, one is generated with
                            ' random colours on the first code field, GetCode(0), and saved at
                            ' that path. The load below therefore finds the file just written.
                            If Not (File.Exists(filePath)) Then
                                '-------------------------------------------------------------------------------------------------------------------------
                                MainForm.ShArcMF.TNLexecute("THEME_RANDOMCOLOR_LEGEND |" & CurTheme & "| POLYGON " & Pro.VELMELIN.GetCode(0) & " 9999 1 1 0 0 0 255 255 255")
                                MainForm.ShArcMF.TNLexecute("THEME_SAVELEGEND |" & CurTheme & "| |" & filePath & "| POLYGON")
                            End If
                            ' The VELMELIN symbology is applied to the current theme and its fill
                            ' type recomputed. The class list and windows are then rebuilt from
                            ' the new legend before the views are redrawn.
                            LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINLegendType.VelmelinSingle, filePath)
                            Settings.GeneralThemes.Item(CurTheme).FillType = LegendSetFillTypeFromLegend(CurTheme)

                            '----------------------------------
                            'REFRESH DELLE INFO INDICI RELEASE
                            ClassCollection.ClassCollectionReloadFromFile("", "")
                            WindowManagement.WindowFullRebuild("", "", True, False)
                            Cursor.Current = Cursors.Default
                            MainForm.ShArcMultiViewerMain.Refresh()
                        Case Else
                    End Select
                End If

            Case "LCCSstyleCLOSE"
                ' With a legend loaded, closing unloads it, hides and refreshes its window, resets
                ' the three layers to standard legends, and stops digitizing through the
                ' IACTdigitstop branch, which matches despite its case. With no legend it only
                ' beeps.
                If Pro.VELMELIN.IsLoaded(False) Then
                    '-------------------------------------------------
                    Pro.VELMELIN.LCCSunloadLegend(MainForm.ShArcMF)
                    VelmelinLegend.Visible = False
                    VelmelinLegend.Refresh()
                    LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, General.VELMELINLegendType.StandardSingle, "")
                    LoadLegendSHO(Settings.LayerSamples, FeatureType.Polygons, General.VELMELINLegendType.StandardSingle, "")
                    LoadLegendSHO(Settings.LayerExtra, FeatureType.Polygons, General.VELMELINLegendType.StandardSingle, "")
                    ExecuteFunction_Base("IACTdigitstop")
                    AudioUtilities.BeepClose()
                Else
                    AudioUtilities.Beep()
                End If

            Case "LCCSchangeSettings"
                ' Changing settings needs a legend loaded and at least one polygon attribute in
                ' the current theme. The attribute names come back as a comma list that is empty
                ' when there are none.
                If Pro.VELMELIN.LCCSlegendName = "" Then
                    '----------------------------------
                    MsgBox(My.Resources.ErrorVelmelinNotNoLegendDefined)
                    ExecuteFunction_Base = True
                    Exit Function
                Else
                    If MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & CurTheme & "| POLYGON") = String.Empty Then
                        '-------------------------------------------------------------------------------------------------
                        MsgBox(My.Resources.ErrorNoAttributeAvailable)
                        ExecuteFunction_Base = True
                        Exit Function
                    End If
                End If
                ' The dialog is prepared before it is shown: Tag cleared, current settings
                ' reloaded, controls reset and Apply disabled at the start.
                velmelinChangeSettings.Tag = "" : velmelinChangeSettings.ReloadCurrentLCCSsettings() : velmelinChangeSettings.ResetInterfacciaLCCSsettings() : velmelinChangeSettings.btApply.Enabled = False
                velmelinChangeSettings.ShowDialog(MainForm)

            Case "LCCSuseVelmelinCoding"
                ' The current theme must hold polygons or points (any non-zero point count). The
                ' prompt replaces "current theme" in the resource text with the upper-cased theme
                ' name.
                If ThemeNumPolygons(ThemeType.Current, "", False) > 0 Or ThemeNumPoints(ThemeType.Current, "", False) <> 0 Then
                    '-----------------------------------------------------------------------------------
                    If MsgBox(Replace(My.Resources.InfoCodeWithVELMELIN, "current theme", UCase(CurTheme)), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        'APPLICAZIONE DELLE IMPOSTAZIONI PER IL TEMA ATTIVO
                        'PREVENTIVO LO SCARICAMENTO DEL RELEASE ED ERROR SETTING SE APPLICATO DIRETTAMENTE
                        'è NECESSARIO QUESTO, LEGGO DALLA TABELLA DEL TEMA E DUNQUE APPLICO DIRETTAMENTE
                        Pro.VELMELIN.ApplySettings(MainForm.ShArcMF, CurTheme, "", "")
                        ' After the settings are applied to the current theme, the default
                        ' VELMELIN .sho file is loaded and the theme's fill type is updated to
                        ' match it.
                        LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINLegendType.VelmelinSingle, SHOmanagement.SHOdefaultPath(True))
                        Settings.GeneralThemes.Item(CurTheme).FillType = LegendSetFillTypeFromLegend(CurTheme)
                    Else
                    End If
                Else
                    '---------------------------------------------------------------------
                    MsgBox(My.Resources.ErrorVelmelinNoPolygonCurrentTheme)
                End If

            Case "LCCStoggleLegend"
                ' Shows or hides the legend window through WindowVisibilityToggle with the Toggle
                ' option.
                WindowManagement.WindowVisibilityToggle(General.LCCStoggleType.Toggle)

            Case "LCCStoggleVELMELIN3editing"

                MsgBox("TO BE DONE")

            ' Mid from character 18 reads the digit that follows the 17 characters of
            ' LCCSenableSetting. LCCSenableSetting3 gives 3 and so index 2, within the range 0 to
            ' 3.
            Case "LCCSenableSetting1", "LCCSenableSetting2", "LCCSenableSetting3", "LCCSenableSetting4"
                If Pro.VELMELIN.LCCSlegendName = "" Then
                    '--------------------------------------
                    MsgBox(My.Resources.ErrorVelmelinNotNoLegendDefined)
                    ExecuteFunction_Base = True
                    Exit Function
                Else
                    Dim ValueToSet As Integer
                    ValueToSet = CLng(Mid(Cmd, 18)) - 1
                    ' An undefined setting is not activated. Instead the user is sent to the
                    ' settings dialog through ExecuteFunction.
                    If Pro.VELMELIN.IsSet(ValueToSet) = False Then
                        '------------------------------------------------------------
                        AudioUtilities.Beep()
                        MsgBox(My.Resources.InfoCodingSettingUndefined)
                        ExecuteFunction("LCCSchangeSettings", "")
                        ExecuteFunction_Base = True
                        Exit Function
                    Else
                        '------------------------------------------------------------------------------------------
                        Pro.VELMELIN.SetIndexActive(ValueToSet)
                        ' The chosen index becomes active and its settings are applied to the
                        ' current theme. The legend is then reloaded according to the view layout.
                        Pro.VELMELIN.ApplySettings(MainForm.ShArcMF, CurTheme, "", "")

                        '------------------------------------------------------------------------------------------------------------------------
                        'NELLA VISUALIZZAZIONE MULTIPLA, RAFFORZO IL VIEW ACTIVATE PER RILOADDARE... EVENTUALI TEMI PRESNTI SUL VIEW ORA ATTIVO
                        Select Case MainForm.ShArcMultiViewerMain.ViewMode
                            ' Single view: the legend is reloaded with the current legend type,
                            ' and no viewer is activated.
                            Case Is = MultiViewerMode.SingleView
                                LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINCurLegendType, "")

                            ' Four-way split: viewer ValueToSet, the setting number minus one, is
                            ' activated, and the themes manager follows it when open.
                            Case Is = MultiViewerMode.SplitBoth
                                'CARICO TUTTO NEL LEGEND E ATTIVO - VISUALIZZAZIONE ED AGGIORNAMENTO REFRESH
                                LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINCurLegendType, "")
                                MainForm.ShArcMultiViewerMain.Item(ValueToSet).Activate = True
                                If madThemesManager.Visible Then madThemesManager.ResetInterfaccia(ValueToSet, True)

                            ' Left/right split, the mode set by MULTIhorizontal. A multiple legend
                            ' fits only indexes 0 and 2. Any other index falls back to a single
                            ' legend, and viewer 0 is activated instead of the requested one.
                            Case Is = MultiViewerMode.SplitVertical
                                '-----------------------------------------
                                If General.VELMELINCurLegendType = General.VELMELINLegendType.VelmelinMultiple And (ValueToSet <> 0 And ValueToSet <> 2) Then
                                    '##########################################################################################
                                    '####### non posso modificare... altro view... non ha VELMELIN coding
                                    MsgBox(My.Resources.ErrorVerticalOnly1and3)
                                    If General.VELMELINCurLegendType = General.VELMELINLegendType.VelmelinSingle Or General.VELMELINCurLegendType = General.VELMELINLegendType.VelmelinMultiple Then LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINLegendType.VelmelinSingle, "") Else LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINLegendType.StandardSingle, "")
                                    MainForm.ShArcMultiViewerMain.Item(0).Activate = True
                                Else
                                    '###########################################################################################
                                    '######### goodJob... stesso view, stessa legenda, olè!
                                    LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINCurLegendType, "")
                                    MainForm.ShArcMultiViewerMain.Item(ValueToSet).Activate = True
                                End If

                            ' SplitHorizontal, the mode set by MULTIvertical. A multiple legend is
                            ' accepted only for indexes 0 and 1. Others fall back to a single
                            ' legend, and viewer 0 is activated.
                            Case Is = MultiViewerMode.SplitHorizontal
                                '-----------------------------------------
                                If General.VELMELINCurLegendType = General.VELMELINLegendType.VelmelinMultiple And (ValueToSet <> 0 And ValueToSet <> 1) Then
                                    '##########################################################################################
                                    '####### non posso modificare... altro view... non ha VELMELIN coding
                                    MsgBox(My.Resources.ErrorHorizontalOnly1and2)
                                    If General.VELMELINCurLegendType = General.VELMELINLegendType.VelmelinSingle Or General.VELMELINCurLegendType = General.VELMELINLegendType.VelmelinMultiple Then LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINLegendType.VelmelinSingle, "") Else LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINLegendType.StandardSingle, "")
                                    MainForm.ShArcMultiViewerMain.Item(0).Activate = True
                                Else
                                    '###########################################################################################
                                    '######### goodJob... stesso view, stessa legenda, olè!
                                    LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINCurLegendType, "")
                                    MainForm.ShArcMultiViewerMain.Item(ValueToSet).Activate = True
                                End If
                        End Select
                        MainForm.ShArcMultiViewerMain.Refresh()
                        ' Returns True directly after the redraw, the same result the end of the
                        ' Select would give.
                        Return True
                    End If
                End If

            Case "LCCSshowChanges"
                ' Showing changes compares two codings, so the active setting must exist. If it
                ' does not, the settings dialog is opened.
                If Pro.VELMELIN.IsSet(LCCSsettings.LCCSsettingType.LCCSactive) = False Then
                    '----------------------------
                    AudioUtilities.Beep()
                    MsgBox(My.Resources.InfoActiveSettingUndefined)
                    ExecuteFunction("LCCSchangeSettings", "")
                    ExecuteFunction_Base = True
                    Exit Function
                Else
                    ' Showing changes needs the active and reference settings defined, with different code
                    ' fields; otherwise the settings dialog is opened.
                    If Pro.VELMELIN.IsSet(LCCSsettings.LCCSsettingType.LCCSreference) = False Or (Pro.VELMELIN.GetCodeActive = Pro.VELMELIN.GetCodeReference) Then
                        '-------------------------------------------------------------------------------------
                        AudioUtilities.Beep()
                        MsgBox(My.Resources.InfoReferenceSettingUndefined)
                        ExecuteFunction("LCCSchangeSettings", "")
                        ExecuteFunction_Base = True
                        Exit Function
                    ElseIf Pro.VELMELIN.IsSet(LCCSsettings.LCCSsettingType.LCCSactive) = False Or Pro.VELMELIN.IsSet(LCCSsettings.LCCSsettingType.LCCSreference) = False Or (Pro.VELMELIN.GetCodeActive = Pro.VELMELIN.GetCodeReference) Then
                        '-------------------------------------------------------------------------------------------------------------------
                        AudioUtilities.Beep()
                        MsgBox(My.Resources.InfoReferenceSettingUndefined)
                        ExecuteFunction_Base = True
                        Exit Function
                    Else
                        Dim CurSavedTheme As String = CurTheme
                        ' The computed attribute Changed is dropped and rebuilt on the current
                        ' theme from the formula CRC_<active code> != CRC_<reference code>.
                        ' DefaultChanges.sho from the support folder is then loaded onto the main
                        ' layer.
                        MainForm.ShArcMF.TNLexecute("DROPITEM |" & CurTheme & "| POLYGON Changed")
                        MainForm.ShArcMF.TNLexecute("ADDITEM_FORMULA |" & CurTheme & "| POLYGON Changed |CRC_" & Pro.VELMELIN.GetCodeActive & " != CRC_" & Pro.VELMELIN.GetCodeReference & "| 1 1 0")
                        LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, General.VELMELINLegendType.StandardSingle, Settings.DirSupport & "DefaultChanges.sho")
                        MainForm.ShArcMultiViewerMain.Refresh()
                    End If
                End If

            Case "LCCSbackupVelmelinSHO"
                ' The backup writes the VELMELIN colours to the .sho path inside the project.
                ' Restore reads that same file back into the current theme with the current legend
                ' type.
                SHOmanagement.SHOsaveColorToSHO(SHOmanagement.SHOinProjectPath(False), 1, "") 'SALVA IL FILE CONTENENTE LE SOLE IMPOSTAZIONI VELMELIN IN PROJECT PATH

            Case "LCCSrestoreVelmelinSHO"
                LoadLegendSHO(CurTheme, FeatureType.Polygons, General.VELMELINCurLegendType, SHOmanagement.SHOinProjectPath(False)) 'RICARICA IL FILE CONTENENTE LE SOLE IMPOSTAZIONI VELMELIN IN PROJECT PATH

            Case "GENEsaveXLS"
                ' All report commands share RC_Show. XLS and CSV differ only in the last two
                ' flags, and the three HTML reports pass their page name as the second argument.
                ReportChanges.RC_Show(False, String.Empty, False, False, True, False)

            Case "GENEsaveCSV"
                ReportChanges.RC_Show(False, String.Empty, False, False, False, True)

            Case "LCCSshowReportFRA"
                ReportChanges.RC_Show(False, "ChangesReport_FRA.htm", False, True, False, False)

            Case "LCCSshowReportShort"
                ReportChanges.RC_Show(False, "ChangesReport_SHORT.htm", True, True, False, False)

            Case "LCCSshowReportLong"
                ReportChanges.RC_Show(False, "ChangesReport.htm", True, True, False, False)

            ' These two commands do nothing, yet they still count as handled.
            Case "LCCSsetAttributes"

            Case "LCCSchangeDotGridSettings"

            Case "SELECTIONnone"
                ' Redrawing is suspended while the point, arc and polygon selections are cleared,
                ' and then a single redraw is requested.
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & CurTheme & "| POINT")
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & CurTheme & "| ARC")
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & CurTheme & "| POLYGON")
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                MainForm.ShArcMF.TNLexecute("APPLICATION_REDRAW")

            Case "SELECTIONinvert"
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")
                ' Only feature kinds that the current theme actually contains are inverted, each
                ' checked with its own count.
                If ThemeNumPoints(ThemeType.Current, "", False) > 0 Then MainForm.ShArcMF.TNLexecute("THEME_SELECTION_INVERT |" & CurTheme & "| POINT")
                If ThemeNumArcs(ThemeType.Current, "", False) > 0 Then MainForm.ShArcMF.TNLexecute("THEME_SELECTION_INVERT |" & CurTheme & "| ARC")
                If ThemeNumPolygons(ThemeType.Current, "", False) > 0 Then MainForm.ShArcMF.TNLexecute("THEME_SELECTION_INVERT |" & CurTheme & "| POLYGON")
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                MainForm.ShArcMF.TNLexecute("APPLICATION_REDRAW")

            Case "PNTSselect", "PNTSselectAll", "PNTSselectInv", "PNTSselectNone"
                ' Point selection first clears arc and polygon selections in the current theme, so
                ' only one kind stays selected. Box selection starts an interactive tool and
                ' requests no redraw; all, invert and none redraw once.
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & CurTheme & "| ARC")
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & CurTheme & "| POLYGON")
                If Cmd = "PNTSselect" Then
                    '----------------------
                    MainForm.ShArcMF.TNLexecute("SELECTION_BOX POINT")
                ElseIf Cmd = "PNTSselectAll" Then
                    '----------------------------
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_ALL |" & CurTheme & "| POINT")
                ElseIf Cmd = "PNTSselectInv" Then
                    '----------------------------
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_INVERT |" & CurTheme & "| POINT")
                ElseIf Cmd = "PNTSselectNone" Then
                    '-----------------------------
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & CurTheme & "| POINT")
                End If
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                If Cmd = "PNTSselectAll" Or Cmd = "PNTSselectInv" Or Cmd = "PNTSselectNone" Then MainForm.ShArcMF.TNLexecute("APPLICATION_REDRAW")

            Case "ARCSselect", "ARCSselectAll", "ARCSselectInv", "ARCSselectNone"
                ' Same pattern for arcs: point and polygon selections are cleared before the
                ' chosen arc mode runs.
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & CurTheme & "| POINT")
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & CurTheme & "| POLYGON")
                If Cmd = "ARCSselect" Then
                    '----------------------
                    MainForm.ShArcMF.TNLexecute("SELECTION_BOX ARC")
                ElseIf Cmd = "ARCSselectAll" Then
                    '----------------------
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_ALL |" & CurTheme & "| ARC")
                ElseIf Cmd = "ARCSselectInv" Then
                    '----------------------
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_INVERT |" & CurTheme & "| ARC")
                ElseIf Cmd = "ARCSselectNone" Then
                    '----------------------
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & CurTheme & "| ARC")
                End If
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                If Cmd = "ARCSselectAll" Or Cmd = "ARCSselectInv" Or Cmd = "ARCSselectNone" Then MainForm.ShArcMF.TNLexecute("APPLICATION_REDRAW")

            Case "POLSselect", "POLSselectBYPOL", "POLSselectBYRUBBER", "POLSselectBYBLINDRUBBER", "POLSselectSLICING", "POLSselectAll", "POLSselectInv", "POLSselectNone"
                ' Polygon selection modes first clear point and arc selections, then run the
                ' chosen mode.
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & CurTheme & "| POINT")
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & CurTheme & "| ARC")
                If Cmd = "POLSselect" Then
                    '----------------------
                    MainForm.ShArcMF.TNLexecute("SELECTION_BOX POLYGON")
                ElseIf Cmd = "POLSselectBYPOL" Then
                    '----------------------
                    MainForm.ShArcMF.TNLexecute("SELECTION_POLYGON POLYGON")
                ElseIf Cmd = "POLSselectBYRUBBER" Or Cmd = "POLSselectBYBLINDRUBBER" Then
                    '----------------------
                    Dim FieldsArray() As String : FieldsArray = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & CurTheme & "| POLYGON"), ",")
                    '--------------------------------------------
                    'SELEZIONE PER SE LIMITARE O MENO ALLO STESSO PERIMETRO IN LINEA
                    If FieldsArray.Length >= 1 AndAlso FieldsArray(0) <> "" Then
                        '-------------------------------
                        madSelectionLimit.listAttribute.Items.Clear()
                        ' Splitting an empty attribute list yields one empty element, which is why
                        ' the test above also checks FieldsArray(0). Each attribute name becomes
                        ' an entry in the limit dialog's list.
                        Dim itemK As String
                        For Each itemK In FieldsArray
                            '-------------------------
                            Dim name As String = itemK
                            madSelectionLimit.listAttribute.Items.Add(name)
                        Next
                        ' The limit dialog opens only when FlagShowSelectionLimit is set, and its
                        ' filter text always starts empty.
                        madSelectionLimit.txtSelectionString.Text = String.Empty
                        If FlagShowSelectionLimit Then
                            '----------------------------
                            madSelectionLimit.ShowDialog(MainForm)
                            ' "cancel" in the dialog's Tag, in any case, aborts the rubber
                            ' selection after redrawing is switched back on and the map redrawn.
                            If LCase(madSelectionLimit.Tag) = "cancel" Then
                                '-----------------------------------------
                                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                                MainForm.ShArcMF.TNLexecute("APPLICATION_REDRAW")
                                ExecuteFunction_Base = True
                                Exit Function
                            End If
                        End If
                        ' genSelectAttribute is closed whether or not the limit dialog was shown.
                        genSelectAttribute.Close()
                    Else
                        ' A polygon theme without attributes gets SELECTION_RUBBER_EXCLUDE, with
                        ' no arguments, before the rubber selection starts.
                        MainForm.ShArcMF.TNLexecute("SELECTION_RUBBER_EXCLUDE ")
                    End If
                    ' Normal and blind rubber differ only in the BLINDRUBBER option. IsBlindRubber
                    ' records which one started, and the enlarge and reduce buttons for RubberSize
                    ' are shown in both cases.
                    If Cmd = "POLSselectBYRUBBER" Then
                        '-------------------------
                        MainForm.ShArcMF.TNLexecute("SELECTION_RUBBER POLYGON " & RubberSize)
                        IsBlindRubber = False
                    ElseIf Cmd = "POLSselectBYBLINDRUBBER" Then
                        '-------------------------
                        MainForm.ShArcMF.TNLexecute("SELECTION_RUBBER POLYGON " & RubberSize & " BLINDRUBBER")
                        IsBlindRubber = True
                    End If
                    MainForm.RUBBERenlarge.Visible = True : MainForm.RUBBERreduce.Visible = True
                ElseIf Cmd = "POLSselectSLICING" Then
                    '-----------------------------------
                    Dim themeK As String = CurTheme : Dim FieldK As String
                    ' SetAttribute asks for a polygon field. A blank answer restores redrawing and
                    ' stops the command.
                    FieldK = SetAttribute(FeatureType.Polygons, themeK, "", "")
                    If Trim(FieldK) <> "" Then
                        '----------------------
                        'SETTING DEL FIELD...
                        madDensitySlicing.Tag = " |" & themeK & "| POLYGON " & FieldK & " "
                        ' Slicing accepts fields whose type string starts with CHR, NUM or STD.
                        ' For example, a NUM type sets the dialog caption and interface and jumps
                        ' to OKslicing, while any other type beeps, restores redrawing and exits.
                        Dim tmpType As String : tmpType = AttributeType(CurTheme, FeatureType.Polygons, FieldK)
                        Select Case Mid(tmpType, 1, 3)
                            Case Is = "CHR", "NUM", "STD"
                                '------------------------
                                madDensitySlicing.Text = My.Resources.MenuEditSelectPolygonsSlicing & " (" & FieldK & " : " & tmpType & ")"
                                madDensitySlicing.butSelect.Tag = tmpType
                                madDensitySlicing.ResetInterface(tmpType)
                                GoTo OKslicing

                            Case Else
                                '------------------------

                        End Select
                        AudioUtilities.Beep() : MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON") : ExecuteFunction_Base = True : Exit Function
OKslicing:
                        ' The slicing dialog is modeless, so execution goes straight on to
                        ' re-enable redrawing.
                        madDensitySlicing.Show(MainForm)
                    Else
                        MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON") : ExecuteFunction_Base = True : Exit Function
                    End If
                ElseIf Cmd = "POLSselectAll" Then
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_ALL |" & CurTheme & "| POLYGON")
                ElseIf Cmd = "POLSselectInv" Then
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_INVERT |" & CurTheme & "| POLYGON")
                ElseIf Cmd = "POLSselectNone" Then
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & CurTheme & "| POLYGON")
                End If
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                If Cmd = "POLSselectAll" Or Cmd = "POLSselectInv" Or Cmd = "POLSselectNone" Then MainForm.ShArcMF.TNLexecute("APPLICATION_REDRAW")

            Case "POLSadd"
                MainForm.ShArcMF.DoCommandID(CMD_POLYADD)

            Case "POLSaddVertex"
                MainForm.ShArcMF.DoCommandID(CMD_POLYADDVERTEX)

            Case "POLSdelVertex"
                MainForm.ShArcMF.DoCommandID(CMD_POLYDELVERTEX)

            Case "POLSsplit"
                MainForm.ShArcMF.DoCommandID(CMD_POLYSPLIT)

            Case "POLSmerge"
                MainForm.ShArcMF.DoCommandID(CMD_POLYMERGE)

            Case "POLSdel"
                FeaturesDelete(FeatureTypeToDel.Polygons)

            Case "POLSwand"
                ' The magic wand needs a visible raster in the active view. Its settings dialog
                ' opens only if the control does not report it open ("1"). The wand then starts
                ' with MAGICWAND_VISIBLEMODE 1 on the theme re-activated through ByCombo.
                If ActiveVisibleRasterTheme(ActiveViewIndex) = False Then
                    '---------------------------------------------------
                    MsgBox(My.Resources.ErrorNoRasterVisible)
                Else
                    '-----------------------------
                    If MainForm.ShArcMF.TNLrequest("MAGICWAND_DLG_ISOPEN") <> "1" Then
                        '---------------------------------------
                        MainForm.ShArcMF.DoCommandID(CMD_POLYWANDSETTINGS)
                    End If
                    MainForm.ShArcMF.TNLexecute("MAGICWAND_VISIBLEMODE 1")
                    SetActiveTheme(ThemeActivationType.ByCombo, "", True, True, True, True, False)
                    MainForm.ShArcMF.DoCommandID(CMD_POLYWAND)
                End If

            Case "POLSdelAll"
                MainForm.ShArcMF.DoCommandID(CMD_POLYDELALL)

            Case "POLSdelSmall"
                MainForm.ShArcMF.DoCommandID(CMD_TOPODELSMALLPOL)

            Case "POLSdissolve"
                ' Both counts come from the main layer. With no polygons there is nothing to
                ' dissolve. With a selection the user confirms the count (for example 12/340),
                ' only the selected polygons are dissolved and the selection is cleared. Without a
                ' selection the interactive dissolve starts after a warning.
                Dim NumPolyTot, NumSelection As Long
                NumPolyTot = ThemeNumPolygons(ThemeType.MainLayer, "", False)
                NumSelection = ThemeNumPolygons(ThemeType.MainLayer, "", True)
                If NumPolyTot <= 0 Then
                    '------------------
                    MsgBox(My.Resources.ErrorNoObjectInCurrentLayer)
                ElseIf NumSelection > 0 Then
                    '-------------------------------------------------------------------------------------------------------------------------
                    If MsgBox(My.Resources.InfoDissolveSelectedPolygons & " (" & CStr(NumSelection) & "/" & CStr(NumPolyTot) & ") ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        MainForm.ShArcMF.TNLexecute("THEME_DISSOLVE_POLYS |" & Settings.LayerMain & "| ALWAYS 0.000001 ONLYSELECTED")
                        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & Settings.LayerMain & "| POLYGON")
                    End If
                Else
                    MsgBox(My.Resources.MadCatDissolve, MsgBoxStyle.Exclamation)
                    MainForm.ShArcMF.DoCommandID(CMD_TOPODISSOLVEPOL) ' DISSOLVE
                End If

            Case "POLScodeByPols"
                ' Any result other than OK from the coding dialog stops the command before the
                ' wait cursor is set.
                If genCodePolByPol.ShowDialog(MainForm) <> Windows.Forms.DialogResult.OK Then
                    '----------------------------------------------------------------------
                    ExecuteFunction_Base = True : Exit Function
                End If
                Cursor.Current = Cursors.WaitCursor
                ' The command is built with theme names between | delimiters. It carries the
                ' target theme, the two sample counts from settings (defaults 80 and 15), the
                ' source theme, then the code, user label and percentage fields. Example:
                ' VELMELIN_CODE_POLYGONS_WITH_EXISTING_POLYGONS |Seg| 80 15 |Ref| CODE USER PERC.
                Dim NewOrderCommand = "VELMELIN_CODE_POLYGONS_WITH_EXISTING_POLYGONS "
                ' Register the name of the existing polygons
                NewOrderCommand += "|" & genCodePolByPol.cmbTargetTheme.Text & "| "
                ' Register Number of samples for Seg & Mixed class
                NewOrderCommand += Trim(LoadSetting("Interface", "Dot2SegSingle", "80")) & " "
                NewOrderCommand += Trim(LoadSetting("Interface", "Dot2SegMixed", "15")) & " "
                ' Register the name of the theme to be update, the fields of the input lines and how to update these lines using lines partition 
                NewOrderCommand += "|" & genCodePolByPol.cmbSourceTheme.Text & "| " & genCodePolByPol.cmbCODE.Text & " " & genCodePolByPol.cmbUSERLABEL.Text & " " & genCodePolByPol.cmbPERC.Text
                ' Register the command
                MainForm.ShArcMF.TNLexecute(NewOrderCommand)
                Cursor.Current = Cursors.Default

            Case "POLStopologyFix"
                '###################
                Dim tmpBoolF As Boolean = False
                ' The wait cursor is set before the options dialog. Any result other than OK stops
                ' the command, and a Tag of FULL (compared case-insensitively) enables the
                ' centroid pass near the end.
                Cursor.Current = Cursors.WaitCursor
                If genFixTopology.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    '--------------------------------------------------------------
                    ExecuteFunction_Base = True : Exit Function
                End If
                If genFixTopology.Tag = "FULL" Then
                    '-----------------------------
                    tmpBoolF = True
                Else
                    '-----------------------------
                    tmpBoolF = False
                End If
                '############
                'COPIATURA SEGMENTAZIONE
                Dim tmpNow As DateTime : tmpNow = Now
                ' tmpMsg collects one line per stage with its elapsed seconds, measured from
                ' tmpNow, which is reset after each stage. The whole log is shown at the end.
                Dim tmpMsg As String : tmpMsg = "START: " & tmpNow.ToString

                ' SegmentationBackup is created as a reference layer on first use. Otherwise it is
                ' emptied of polygons, arcs and points before receiving the new copy.
                If Settings.GeneralThemes.ListThemes.ContainsKey("SegmentationBackup") = False Then
                    '--------------------------------------------------------------------------
                    ThemeNew("SegmentationBackup", False, ThemeType.ReferenceLayer, 9999, False)
                Else
                    '--------------------------------------------------------------------------
                    MainForm.ShArcMF.TNLexecute("THEME_DELPOLYGONS |SegmentationBackup|")
                    MainForm.ShArcMF.TNLexecute("THEME_DELARCS |SegmentationBackup|") : MainForm.ShArcMF.TNLexecute("THEME_DELPOINTS |SegmentationBackup|")
                End If
                ' All main polygons are selected, saved to a temporary shapefile, deleted from the
                ' main layer and loaded into SegmentationBackup. The original segmentation thus
                ' survives in the backup while the main layer is rebuilt.
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_ALL |" & Settings.LayerMain & "| POLYGON")
                Dim tmpShape As String = GetTempFileName(".shp")
                MainForm.ShArcMF.TNLexecute("THEME_SAVESHAPE |" & Settings.LayerMain & "| |" & tmpShape & "| POLYGON")
                MainForm.ShArcMF.TNLexecute("THEME_DELPOLYGONS |" & Settings.LayerMain & "|")
                MainForm.ShArcMF.TNLexecute("THEME_LOADSHAPE |" & "SegmentationBackup" & "| |" & tmpShape & "| POLYGON")
                tmpMsg = tmpMsg & vbCr & "Polygons has been copied to SegmentationBackup (" & DateDiff(DateInterval.Second, tmpNow, Now).ToString & " seconds)"
                tmpNow = Now

                '###########################
                'PREPARAZIONE TEMA fix
                If Settings.GeneralThemes.ListThemes.ContainsKey("£TOPOFIX£") = False Then ThemeNew("£TOPOFIX£", False, ThemeType.ReferenceLayer, 9999, False)
                ' £TOPOFIX£ is the working layer and receives the same polygons. The backup gets a
                ' CleanNote field, and every backup polygon is set to NoError.
                MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE |£TOPOFIX£|")
                MainForm.ShArcMF.TNLexecute("THEME_LOADSHAPE |£TOPOFIX£| |" & tmpShape & "| POLYGON")
                MainForm.ShArcMF.TNLexecute("ADDITEM |SegmentationBackup| POLYGON CleanNote C 30 0")
                MainForm.ShArcMF.TNLexecute("THEME_ATTRIBSET |SegmentationBackup| POLYGON CleanNote |NoError|")
                tmpMsg = tmpMsg & vbCr & "Polygons have been copied to a temporary layer (" & DateDiff(DateInterval.Second, tmpNow, Now).ToString & " seconds)"
                tmpNow = Now

                '##########################
                'POLYXARC
                MainForm.ShArcMF.TNLexecute("THEME_POLY2ARCS |£TOPOFIX£|")
                tmpMsg = tmpMsg & vbCr & "Polygons have been converted to arcs - POLY TO ARCS (" & DateDiff(DateInterval.Second, tmpNow, Now).ToString & " seconds)"
                tmpNow = Now

                '##########################
                'CLEANARCS
                MainForm.ShArcMF.TNLexecute("THEME_DELPOLYGONS |£TOPOFIX£|")
                ' Polygons are deleted from £TOPOFIX£ before cleaning, which leaves only the arcs
                ' produced by THEME_POLY2ARCS. THEME_CLEAN then yields the cleaned polygons
                ' reported in the log.
                MainForm.ShArcMF.TNLexecute("THEME_CLEAN_ARCS |£TOPOFIX£| NOKEEPCODES 0")
                tmpMsg = tmpMsg & vbCr & "Arcs have been cleaned - CLEAN ARCS (" & DateDiff(DateInterval.Second, tmpNow, Now).ToString & " seconds)"
                tmpNow = Now

                '##########################
                'CLEANPOLY
                MainForm.ShArcMF.TNLexecute("THEME_CLEAN |£TOPOFIX£| 0 0")
                tmpMsg = tmpMsg & vbCr & "Polygons have been cleaned - CLEAN POLYGONS (" & DateDiff(DateInterval.Second, tmpNow, Now).ToString & " seconds)"
                tmpNow = Now

                '#####################################
                'IDENTITY + DROP DEI CAMPI INDESIDERATI
                MainForm.ShArcMF.TNLexecute("THEME_IDENTITY |£TOPOFIX£| POLYGON |" & "SegmentationBackup" & "| |" & Settings.LayerMain & "| ALLATTRIBUTES 0")
                ' THEME_IDENTITY writes the cleaned polygons into the main layer with all backup
                ' attributes. Fields named NRE_ or COD_ plus the first six characters of a theme
                ' name are dropped: £TOPOFIX£ gives NRE_£TOPOF, and a main layer called
                ' Segmentation gives NRE_Segmen and COD_Segmen.
                MainForm.ShArcMF.TNLexecute("DROPITEM |" & Settings.LayerMain & "| POLYGON " & "NRE_£TOPOF")
                MainForm.ShArcMF.TNLexecute("DROPITEM |" & Settings.LayerMain & "| POLYGON " & "COD_£TOPOF")
                MainForm.ShArcMF.TNLexecute("DROPITEM |" & Settings.LayerMain & "| POLYGON " & "NRE_" & Mid(Settings.LayerMain, 1, 6))
                MainForm.ShArcMF.TNLexecute("DROPITEM |" & Settings.LayerMain & "| POLYGON " & "COD_" & Mid(Settings.LayerMain, 1, 6))
                tmpMsg = tmpMsg & vbCr & "Origianl codes have been assigned to clean polygons - IDENTITY (" & DateDiff(DateInterval.Second, tmpNow, Now).ToString & " seconds)"
                tmpNow = Now

                '########################################################
                'RICERCA CENTROIDI SULL'alayer e piazzatura info intersec
                If tmpBoolF = True Then
                    ' The full check works polygon by polygon over the rebuilt main layer,
                    ' counting the backup's centroid points inside each polygon.
                    tmpMsg = tmpMsg & vbCr & "-------------------------------------------------------"

                    '-------------------
                    'LAYER TEMPORANEO
                    If Settings.GeneralThemes.ListThemes.ContainsKey("£TOPOCHECK£") = False Then ThemeNew("£TOPOCHECK£", False, ThemeType.ReferenceLayer, 9999, False)

                    '-----------
                    'CICLO (SU SELEZIONE "rubber" ?? DOVREBBE ANDARE...) PER OGNI SELEZIONE --> SAVE SHAPE SOLO CENTROIDE (SEARCH E PIAZZA CENTROIDE -CheckList- SU LAYER tappabuchi SALVATO DENTOR CICLO E QUINDI in ciclo aggiornato... si...)
                    Dim CountLayer As Long = -1
                    ' CheckList has one slot more than the polygon count, because VB array bounds
                    ' are inclusive; unused slots stay 0 and the > 0 test skips them. Each
                    ' polygon's TNSHARCUNIQUEID is collected by walking with MOVEFIRST and
                    ' MOVENEXT until the current record is no longer valid.
                    Dim CheckList(CInt(Val(MainForm.ShArcMF.TNLrequest("THEME_NUMPOLYGONS |" & Settings.LayerMain & "|")))) As Long
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_ALL |" & Settings.LayerMain & "| POLYGON")
                    MainForm.ShArcMF.TNLexecute("THEME_MOVEFIRST |" & Settings.LayerMain & "| POLYGON")
                    While MainForm.ShArcMF.TNLrequest("THEME_CURRENT_ISVALID |" & Settings.LayerMain & "| POLYGON") = "1"

                        '--------------
                        'SALVO ID
                        CountLayer += 1
                        CheckList(CountLayer) = Val(MainForm.ShArcMF.TNLrequest("THEME_GET_ATTRIBUTE |" & Settings.LayerMain & "| POLYGON TNSHARCUNIQUEID"))

                        '------------------
                        'INCREMENTO CICLO
                        MainForm.ShArcMF.TNLexecute("THEME_MOVENEXT |" & Settings.LayerMain & "| POLYGON")

                    End While
                    tmpMsg = tmpMsg & vbCr & "IDs list has been created (" & DateDiff(DateInterval.Second, tmpNow, Now).ToString & " seconds)"
                    tmpNow = Now
                    '-----------------
                    'BACKUP sgmt in punti e arc
                    MainForm.ShArcMF.TNLexecute("THEME_DELPOINTS |" & "SegmentationBackup" & "|")
                    ' The backup's old points are removed and replaced by those that
                    ' THEME_POLY2ARCANDPOINTS derives from its polygons. These are the centroids
                    ' counted per polygon.
                    MainForm.ShArcMF.TNLexecute("THEME_POLY2ARCANDPOINTS |" & "SegmentationBackup" & "|")

                    '----------------
                    'CICLO
                    MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE |" & "" & Settings.LayerMain & "|")
                    Dim myJ As Long
                    For myJ = 0 To UBound(CheckList)
                        ' For each ID, that polygon alone is selected, saved to the temporary
                        ' shapefile and loaded as the only polygon of £TOPOCHECK£. The backup
                        ' points inside it are then selected as a new selection.
                        If Val(CheckList(myJ)) > 0 Then
                            MainForm.ShArcMF.TNLexecute("THEME_SELECTPOLYGONS |" & "" & Settings.LayerMain & "| TNSHARCUNIQUEID = " & CheckList(myJ))
                            MainForm.ShArcMF.TNLexecute("THEME_MOVEFIRST |" & Settings.LayerMain & "| POLYGON")
                            MainForm.ShArcMF.TNLexecute("THEME_SAVESHAPE |" & Settings.LayerMain & "| |" & tmpShape & "| POLYGON NO_DGC_CODICE ONLYSELECTED")
                            MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE |£TOPOCHECK£|")
                            MainForm.ShArcMF.TNLexecute("THEME_DELPOLYGONS |£TOPOCHECK£|")
                            MainForm.ShArcMF.TNLexecute("THEME_LOADSHAPE |£TOPOCHECK£| |" & tmpShape & "| POLYGON")
                            MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYTHEMEPOLYGON |" & "SegmentationBackup" & "| POINT |" & "£TOPOCHECK£" & "| NEW")

                            '------------
                            'CHECK CENTROIDI
                            Dim checkNumCentr As String = MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |SegmentationBackup| POINT")
                            Dim checkNreNote As String = MainForm.ShArcMF.TNLrequest("THEME_GET_ATTRIBUTE |" & "" & Settings.LayerMain & "| POLYGON CleanNote")
                            Dim msgCentr As String
                            ' Exactly one centroid adds nothing. None gives "No centroid", and
                            ' more than one gives the count, for example "3 centroids".
                            If Val(checkNumCentr) < 1 Then
                                '-----------------------
                                msgCentr = "No centroid"
                            ElseIf Val(checkNumCentr) > 1 Then
                                '-----------------------
                                msgCentr = checkNumCentr & " centroids"
                            Else
                                '-----------------------
                                msgCentr = String.Empty
                            End If
                            ' The note carried over from the backup is kept, with any centroid
                            ' message put in front: 2 centroids and NoError give "2 centroids -
                            ' NoError". A message alone or a note alone stays as it is.
                            If checkNreNote <> String.Empty And msgCentr <> String.Empty Then
                                '---------------------------------------------------------
                                checkNreNote = msgCentr & " - " & checkNreNote
                            ElseIf checkNreNote <> String.Empty And msgCentr = String.Empty Then
                                '-----------------------------------------------------------------
                            ElseIf checkNreNote = String.Empty And msgCentr <> String.Empty Then
                                '-------------------------------------------------------------------
                                checkNreNote = msgCentr
                            Else
                                '--------------------------------
                                checkNreNote = String.Empty
                            End If
                            ' The note is written to the selected main polygon only, and the main
                            ' layer is reactivated for the next ID.
                            MainForm.ShArcMF.TNLexecute("THEME_ATTRIBSET |" & Settings.LayerMain & "| POLYGON CleanNote |" & checkNreNote & "| ONLYSELECTED")
                            MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE |" & Settings.LayerMain & "|")

                        End If
                    Next
                    ' Once all IDs are done, the backup's points are deleted and the check layer
                    ' is removed.
                    MainForm.ShArcMF.TNLexecute("THEME_DELPOINTS |SegmentationBackup|")
                    ThemeDelete("£TOPOCHECK£")

                    '************************************************
                    tmpMsg = tmpMsg & vbCr & "Centroids intersection has been completed (" & DateDiff(DateInterval.Second, tmpNow, Now).ToString & " seconds)"
                    tmpNow = Now
                End If

                '##################

                File.Delete(tmpShape)
                ' The temporary shapefile's .shx and .dbf companions are deleted along with the
                ' .shp.
                File.Delete(Path.ChangeExtension(tmpShape, ".shx"))
                File.Delete(Path.ChangeExtension(tmpShape, ".dbf"))

                ' The main layer's legend is passed to the backup through a new temporary .sho
                ' file so both draw alike. The working layer is then deleted, the theme
                ' re-activated and the attribute table shown.
                tmpShape = GetTempFileName(".sho")
                MainForm.ShArcMF.TNLexecute("THEME_SAVELEGEND |" & Settings.LayerMain & "| |" & tmpShape & "| POLYGON")
                MainForm.ShArcMF.TNLexecute("THEME_LOADLEGEND |" & "SegmentationBackup" & "| |" & tmpShape & "| POLYGON")
                ThemeDelete("£TOPOFIX£")

                SetActiveTheme(ThemeActivationType.ByCombo, "", True, True, True, True, False)
                MainForm.ShArcMF.DoCommandID(CMD_POLYSHOWTABLE) ' SHOW TABLE
                Cursor.Current = Cursors.Default
                ' The last log line gives the end time and the seconds taken by the final stage.
                tmpMsg = tmpMsg & vbCr & "END: " & Now.ToString & " (" & DateDiff(DateInterval.Second, tmpNow, Now).ToString & " seconds)"
                MsgBox(tmpMsg, MsgBoxStyle.Information)

            Case "GENEemptyTable"
                ' A confirmed emptying drops every point and polygon attribute item of the main
                ' layer.
                If MsgBox(My.Resources.InfoEmptyAttributeTable, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    MainForm.ShArcMF.TNLexecute("DROPITEM_ALL |" & Settings.LayerMain & "| POINT")
                    MainForm.ShArcMF.TNLexecute("DROPITEM_ALL |" & Settings.LayerMain & "| POLYGON")
                    ' Only the main layer's attribute tables are emptied. When it is also the
                    ' current theme, the user chooses between resetting the VELMELIN settings and
                    ' recreating their fields in the emptied table.
                    If CurTheme = Settings.LayerMain Then
                        '-----------------------------
                        If MsgBox(My.Resources.InfoResetAttributes, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            '-------------------------------------------------------------------------------
                            Pro.VELMELIN.ResetSettings()
                        Else
                            '------------------------------------------------------------------------
                            Pro.VELMELIN.CreateFieldsFromSettings(MainForm.ShArcMF, CurTheme)
                        End If
                    End If
                End If


            Case "GENEreclassTable"
                ' ResetInterfaccia returns False when the current theme has nothing to reclassify.
                ' Otherwise the dialog opens with OK disabled, its result is not acted on here,
                ' and the form is closed afterwards.
                If genReclassTableValue.ResetInterfaccia(CurTheme, 2) = True Then
                    '------------------------------------------------------------
                    genReclassTableValue.btOK.Enabled = False
                    If genReclassTableValue.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then
                    End If

                    genReclassTableValue.Close()
                Else
                    '-----------------------------
                    AudioUtilities.Beep()
                    MsgBox(My.Resources.ErrorNoAttributeAvailable)
                    ExecuteFunction_Base = True
                    Exit Function
                End If

            Case "GENEhighlightChanges", "MCMLhighlightChanges"
                ' Highlighting needs a polygon theme with more than one attribute. The user picks
                ' a first and a second field, and a blank pick stops the command. A Changed
                ' formula field then marks polygons whose CRC_ values differ, drawn with the
                ' DefaultChangesOVER.sho overlay legend. Other themes are accepted without action.
                Dim themeK As String = CurTheme
                Dim tmpType As FeatureType = Theme.ThemeGetFeatureType(themeK)
                Select Case tmpType
                    Case Is = FeatureType.Polygons
                        '-----------------------------
                        If Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & themeK & "| POLYGON"), ",").Length > 1 Then
                            '-----------------------------------------------------------------------------------------------------
                            Dim fieldK As String = SetAttribute(FeatureType.Polygons, themeK, "", "First attribute")
                            If Trim(fieldK) = "" Then ExecuteFunction_Base = True : Exit Function
                            Dim CustomFieldK As String = SetAttribute(FeatureType.Polygons, themeK, "", "Second attribute")
                            If Trim(CustomFieldK) = "" Then ExecuteFunction_Base = True : Exit Function

                            'SETTING DEI CAMPI...
                            Cursor.Current = Cursors.WaitCursor
                            MainForm.ShArcMF.TNLexecute("DROPITEM |" & themeK & "| POLYGON Changed")
                            MainForm.ShArcMF.TNLexecute("ADDITEM_FORMULA |" & themeK & "| POLYGON Changed |" & "CRC_" & fieldK & " != CRC_" & CustomFieldK & "| 1 1 0")
                            Dim tmpPath = Settings.DirSupport & "DefaultChangesOVER.sho"
                            MainForm.ShArcMF.TNLexecute("THEME_LOADLEGEND |" & themeK & "| |" & tmpPath & "| POLYGONOVER")
                            MainForm.ShArcMultiViewerMain.Refresh()
                            Cursor.Current = Cursors.Default
                        Else
                            '--------------------------
                            'IMPOSSIBILE PROSEGUIRE...
                        End If
                    Case Else
                        '---------------------------------
                        'IMPOSSIBILE PROSEGUIRE...
                End Select

            Case "GENEhideChanges"
                ' Hiding resets the POLYGONOVER overlay legend and reloads the current theme's
                ' normal legend with the current legend type. Non-polygon themes are left alone.
                Dim themeK As String = CurTheme
                Dim tmpType As FeatureType = Theme.ThemeGetFeatureType(themeK)
                Select Case tmpType
                    Case Is = FeatureType.Polygons
                        '------------------------------
                        MainForm.ShArcMF.TNLexecute("LEGEND_RESET |" & themeK & "| POLYGONOVER")
                        LoadLegendSHO(themeK, FeatureType.Polygons, General.VELMELINCurLegendType, "")
                        MainForm.ShArcMultiViewerMain.Refresh()
                    Case Else
                        '---------------------------------------------------------------
                        'IMPOSSIBILE PROSEGUIRE...
                End Select

            Case "POLScopyTo"
                ' With nothing selected, the whole current theme is copied after confirmation.
                ' Otherwise the prompt shows selected over total, for example 5/120. Cancel stops
                ' before the clipboard is touched.
                If ThemeNumPolygons(ThemeType.Current, "", True) < 1 Then
                    '-----------------------
                    If MsgBox(My.Resources.InfoCopyAllFeatures & ": " & CStr(ThemeNumPolygons(ThemeType.Current, "", False)), MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                        '------------------------------------------------------------------------------------------------------------------------------------
                        ExecuteFunction_Base = True
                        Exit Function
                    End If
                Else
                    '----------------------
                    If MsgBox(My.Resources.InfoCopySelectedFeatures & ": " & CStr(ThemeNumPolygons(ThemeType.Current, "", True)) & "/" & CStr(ThemeNumPolygons(ThemeType.Current, "", False)), MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                        '------------------------------------------------------------------------------------------------------------------------------------
                        ExecuteFunction_Base = True
                        Exit Function
                    End If
                End If
                '############################################
                Dim savedTheme As String : savedTheme = CurTheme
                '***GESTIONE COPY POLYGON- ARCS - POINT SELEZIONATE
                MainForm.ShArcMF.DoCommandID(CMD_COPY) 'CLIPBOARD COPY
                ' The target theme is asked from the user, and the False among the three flags
                ' sits at the position matching the source layer (main, samples or extra).
                ' Cancelling empties the clipboard so nothing is pasted. For any other source
                ' theme no target is asked, and the paste goes to the active theme.
                Select Case savedTheme
                    Case Is = Settings.LayerMain
                        If SetActiveTheme(ThemeActivationType.AskUser, "", False, True, True, True, False) = False Then
                            '---------------------------------------------------
                            MainForm.ShArcMF.TNLexecute("CLIPBOARD_EMPTY")
                            ExecuteFunction_Base = True
                            Exit Function
                        End If
                    Case Is = Settings.LayerSamples
                        If SetActiveTheme(ThemeActivationType.AskUser, "", True, False, True, True, False) = False Then
                            '---------------------------------------------------
                            MainForm.ShArcMF.TNLexecute("CLIPBOARD_EMPTY")
                            ExecuteFunction_Base = True
                            Exit Function
                        End If
                    Case Is = Settings.LayerExtra
                        If SetActiveTheme(ThemeActivationType.AskUser, "", True, True, False, True, False) = False Then
                            '----------------------------------------------------------------
                            MainForm.ShArcMF.TNLexecute("CLIPBOARD_EMPTY")
                            ExecuteFunction_Base = True
                            Exit Function
                        End If
                End Select

                '-------------------
                'REFRESH
                MainForm.ShArcMF.DoCommandID(CMD_PASTE) 'CLIPBOARD PASTE
                ' After the paste the clipboard is emptied and the original theme is reactivated
                ' directly.
                MainForm.ShArcMF.TNLexecute("CLIPBOARD_EMPTY")
                SetActiveTheme(ThemeActivationType.Direct, savedTheme, True, True, True, True, False)

            Case "POLSmoveTo"
                ' Move follows the same steps as copy but cuts first. If the user cancels the
                ' target choice, the cut polygons are pasted back raw (POLYRAW) before the
                ' clipboard is emptied.
                If ThemeNumPolygons(ThemeType.Current, "", True) < 1 Then
                    '-----------------------
                    If MsgBox(My.Resources.InfoMoveAllFeatures & ": " & CStr(ThemeNumPolygons(ThemeType.Current, "", False)), MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                        '------------------------------------------------------------------------------------------------------------------------------------
                        ExecuteFunction_Base = True
                        Exit Function
                    End If
                Else
                    '----------------------
                    If MsgBox(My.Resources.InfoMoveSelectedFeatures & ": " & CStr(ThemeNumPolygons(ThemeType.Current, "", True)) & "/" & CStr(ThemeNumPolygons(ThemeType.Current, "", False)), MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                        '------------------------------------------------------------------------------------------------------------------------------------
                        ExecuteFunction_Base = True
                        Exit Function
                    End If
                End If
                '############################################
                Dim savedTheme As String : savedTheme = CurTheme
                MainForm.ShArcMF.DoCommandID(CMD_CUT) ' CLIPBOARD CUT
                Select Case savedTheme
                    Case Settings.LayerMain
                        If SetActiveTheme(ThemeActivationType.AskUser, "", False, True, True, True, False) = False Then
                            '---------------------------------------------------
                            MainForm.ShArcMF.TNLexecute("CLIPBOARD_PASTE POLYGON POLYRAW")
                            MainForm.ShArcMF.TNLexecute("CLIPBOARD_EMPTY")
                            ExecuteFunction_Base = True
                            Exit Function
                        End If
                    Case Settings.LayerSamples
                        If SetActiveTheme(ThemeActivationType.AskUser, "", True, False, True, True, False) = False Then
                            '---------------------------------------------------
                            MainForm.ShArcMF.TNLexecute("CLIPBOARD_PASTE POLYGON POLYRAW")
                            MainForm.ShArcMF.TNLexecute("CLIPBOARD_EMPTY")
                            ExecuteFunction_Base = True
                            Exit Function
                        End If
                    Case Settings.LayerExtra
                        If SetActiveTheme(ThemeActivationType.AskUser, "", True, True, False, True, False) = False Then
                            '----------------------------------------------------------------
                            MainForm.ShArcMF.TNLexecute("CLIPBOARD_PASTE POLYGON POLYRAW")
                            MainForm.ShArcMF.TNLexecute("CLIPBOARD_EMPTY")
                            ExecuteFunction_Base = True
                            Exit Function
                        End If
                End Select
                '-------------------
                'REFRESH
                MainForm.ShArcMF.DoCommandID(CMD_PASTE) 'CLIPBOARD PASTE
                MainForm.ShArcMF.TNLexecute("CLIPBOARD_EMPTY")
                SetActiveTheme(ThemeActivationType.Direct, savedTheme, True, True, True, True, False)

            Case "POLSsymbology"
                ' The flag is cleared before the symbology editor runs, and
                ' SHOupdateColorsAfterAnyChange is called afterwards whatever happened in the
                ' editor.
                FlagSymbologyEdited = False
                MainForm.ShArcMF.DoCommandID(CMD_POLYSYMBOL) 'Edit Symbology
                SHOmanagement.SHOupdateColorsAfterAnyChange()

            Case "POLSdefineTable"
                MainForm.ShArcMF.DoCommandID(CMD_POLYDEFTABLE) 'item Attribute

            Case "POLSshowTable"
                MainForm.ShArcMF.DoCommandID(CMD_POLYSHOWTABLE) 'Attribute Table

            Case "POLSqueryTable"
                MainForm.ShArcMF.TNLexecute("QUERY_WINDOW POLYGON")

            Case "MACROstart"
                ' Recording goes into a fresh temporary macro file. On success, start and manager
                ' are disabled and stop is enabled, so only one recording can run at a time.
                Settings.MacroTNL = GetMacroTempFileName()
                If Pro.Macro.MacroStart(Settings.MacroTNL) Then
                    '-------------------------------
                    ToolMenuEnable("MACROstart", False)
                    ToolMenuEnable("MACROstop", True)
                    ToolMenuEnable("MACROmanager", False)
                End If

            Case "MACROstop"
                ' The macro path is cleared and the menus restored only when MacroStop succeeds.
                If Pro.Macro.MacroStop(MainForm, Settings.MacroTNL, Settings.DirSupport) Then
                    '-------------------------------------------------------------
                    Settings.MacroTNL = String.Empty
                    ToolMenuEnable("MACROstart", True)
                    ToolMenuEnable("MACROstop", False)
                    ToolMenuEnable("MACROmanager", True)
                End If

            Case "MACROmanager"
                ' The manager opens the last recorded macro while its file still exists, and
                ' otherwise starts a new empty one.
                If File.Exists(Settings.MacroTNL) Then
                    '------------------------
                    Pro.Macro.LoadTNL(MainForm, Settings.DirSupport, Settings.MacroTNL)
                Else
                    '------------------------
                    Pro.Macro.NewTNL(MainForm, Settings.DirSupport)
                End If

            Case "HELPcontents"
                ' Help pages are shown only when the file exists in the help folder, and nothing
                ' happens otherwise. The Tag is built from the folder, a %%HELP%% marker and the
                ' file name.
                If File.Exists(Settings.DirHelp & "Help.htm") Then
                    genShowHtml.WebBrowserHtml.Tag = Settings.DirHelp & "%%HELP%%" & "Help.htm"
                    genShowHtml.ShowDialog(MainForm)
                End If

            Case "HELPmacroReference"
                If File.Exists(Settings.DirHelp & "MacroReference.htm") Then
                    genShowHtml.WebBrowserHtml.Tag = Settings.DirHelp & "%%HELP%%" & "MacroReference.htm"
                    genShowHtml.ShowDialog(MainForm)
                End If

            Case "HELPsegmentation"
                ' The segmentation document is a PDF one folder above the help folder, shown in
                ' the same viewer when present.
                If File.Exists(Settings.DirHelp & "..\Efficient Graph-Based Image Segmentation (Felzenszwalb, Huttenlocher).pdf") Then
                    genShowHtml.WebBrowserHtml.Tag = Settings.DirHelp & "%%HELP%%" & "..\Efficient Graph-Based Image Segmentation (Felzenszwalb, Huttenlocher).pdf"
                    genShowHtml.ShowDialog(MainForm)
                End If

            Case "HELPcheckUpgrade"
                Pro.CheckForUpgrade(True)

            Case "HELPABOUT"
                Call appAbout.ShowDialog(MainForm)

            Case "DEBUGwinthemes" ' VB - TEST MENU
                ' Debug command: the theme window is opened with the main form's window handle
                ' passed as a 32-bit number.
                MainForm.ShArcMF.TNLexecute("THEME_WINDOW_SHOW " & CStr(MainForm.Handle.ToInt32))
            Case "DEBUGcopysupport"
                CopySupportFiles()
            Case "DEBUGrefreshUserGuide"
                UserManual.HelpMakeFromTxt(2, 1)
            Case "DEBUGrefreshMacroReference"
                MacroReference.MacroReferenceMakeFromTxt(2, 1)
            Case "DEBUGgeneralHidden"
                Dim selTitle As String = "List of general hidden tools: " & vbCr
                Dim tmpString As String
                ' Hidden entries that start with AT_ or MN_ are listed by name. Any other entry is
                ' looked up in FuncsAll and listed with its Cmd and Titolo.
                For Each tmpString In DichiarazioniGeoVIS.AppToolsHide
                    If Left(tmpString, 3) = "AT_" Then
                        selTitle = selTitle & vbCr & "FULL ACTIONS LIST " & tmpString & ")"
                    ElseIf Left(tmpString, 3) = "MN_" Then
                        selTitle = selTitle & vbCr & "FULL TOOLS MENU " & tmpString & ")"
                    Else
                        Dim funcK As DichiarazioniGeoVIS.FuncClass = CType(DichiarazioniGeoVIS.FuncsAll.Item(tmpString), DichiarazioniGeoVIS.FuncClass)
                        selTitle = selTitle & vbCr & "    - " & funcK.Cmd & " (" & funcK.Titolo & ")"
                    End If
                Next
                MsgBox(selTitle)
            Case "DEBUGfraHidden"
                Dim selTitle As String = "List of FRA hidden tools: " & vbCr
                Dim tmpString As String
                ' Same listing as above, taken from the FRA hidden-tools collection.
                For Each tmpString In DichiarazioniGeoVIS.AppToolsFRAhide
                    If Left(tmpString, 3) = "AT_" Then
                        selTitle = selTitle & vbCr & "FULL ACTIONS LIST " & tmpString & ")"
                    ElseIf Left(tmpString, 3) = "MN_" Then
                        selTitle = selTitle & vbCr & "FULL TOOLS MENU " & tmpString & ")"
                    Else
                        Dim funcK As DichiarazioniGeoVIS.FuncClass = CType(DichiarazioniGeoVIS.FuncsAll.Item(tmpString), DichiarazioniGeoVIS.FuncClass)
                        selTitle = selTitle & vbCr & "    - " & funcK.Cmd & " (" & funcK.Titolo & ")"
                    End If
                Next
                MsgBox(selTitle)
            Case "DEBUGsaveTNP"
                ' The whole project is written as a .tnp file with PROJECT_SAVEAS, and the chosen
                ' folder is remembered as LastOpenedFolder.
                MainForm.SaveFileDialog1.Filter = "TNP project (*.tnp)|*.tnp|All files (*.*)|*.*"
                MainForm.SaveFileDialog1.OverwritePrompt = True
                If MainForm.SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.SaveFileDialog1.FileName))
                    MainForm.ShArcMF.TNLexecute("PROJECT_SAVEAS |" & MainForm.SaveFileDialog1.FileName & "|")
                Else
                    Interaction.Beep()
                End If
            Case "DEBUGlccs2DeletePassword"
                MainForm.OpenFileDialog1.Filter = "VELMELIN 2 Legend (*.mdb)|*.mdb|All files (*.*)|*.*"
                MainForm.OpenFileDialog1.CheckFileExists = True
                MainForm.OpenFileDialog1.FileName = String.Empty
                If MainForm.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If Path.GetExtension(MainForm.OpenFileDialog1.FileName) = ".mdb" Then
                        ' The legend is copied into a folder next to it named after the file plus
                        ' _NOPWD, created when missing: D:\leg\Forest.mdb goes to
                        ' D:\leg\Forest_NOPWD.
                        Dim myMDB As String = MainForm.OpenFileDialog1.FileName
                        Dim myMDB_new As String = Path.GetDirectoryName(MainForm.OpenFileDialog1.FileName) & "\" & Path.GetFileNameWithoutExtension(MainForm.OpenFileDialog1.FileName) & "_NOPWD"
                        If Directory.Exists(myMDB_new) = False Then Directory.CreateDirectory(myMDB_new)
                        VELMELIN2procedures.CopyLegend(myMDB, myMDB_new, True, True)
                    End If
                End If
            Case "DEBUGlccsINFO"
                Dim tmpMsg As String
                ' With a legend loaded, the message lists its path, name, coding fields of index
                ' 1, both .sho paths and the class counts. Classes are counted by user-defined and
                ' mixed: c1 standard single, c2 standard mixed, c3 user single, c4 user mixed.
                If Pro.VELMELIN.IsLoaded(False) Then
                    tmpMsg = "VELMELIN Settings" & vbCr & "" & "----------------------------------------------------------------------------------------"
                    tmpMsg = tmpMsg & vbCr & "VELMELIN Legend Path: " & vbTab & vbTab & Pro.VELMELIN.LCCSpath
                    tmpMsg = tmpMsg & vbCr & "VELMELIN Legend Name: " & vbTab & Pro.VELMELIN.LCCSlegendName
                    tmpMsg = tmpMsg & vbCr & "VELMELIN Coding attributes: " & vbTab & Pro.VELMELIN.GetCode(1) & " " & Pro.VELMELIN.GetUser(1) & " " & Pro.VELMELIN.GetPerc(1) & " " & Pro.VELMELIN.GetDiam(1)
                    tmpMsg = tmpMsg & vbCr & "----------------------------------------------------------------------------------------"
                    tmpMsg = tmpMsg & vbCr & "VELMELIN Default File SHO: " & vbTab & SHOmanagement.SHOdefaultPath(True)
                    tmpMsg = tmpMsg & vbCr & "VELMELIN Beside Symbology: " & vbTab & SHOmanagement.SHObesideLegendPath("", "", False)
                    tmpMsg = tmpMsg & vbCr & "----------------------------------------------------------------------------------------"
                    Dim c1, c2, c3, c4 As Long
                    For Each tmpClass As BralaRo.VELMELIN.General.VelmelinClasses In BralaRo.VELMELIN.General.LCCSlegendClasses
                        If tmpClass.IsUserClass = True Then
                            If tmpClass.IsMixed = True Then c4 += 1 Else c3 += 1
                        Else
                            If tmpClass.IsMixed = True Then c2 += 1 Else c1 += 1
                        End If
                    Next
                    tmpMsg = tmpMsg & vbCr & "VELMELIN legend classes:" & vbTab & BralaRo.VELMELIN.General.LCCSlegendClasses.Count
                    tmpMsg = tmpMsg & vbCr & "-   Single:" & vbTab & vbTab & vbTab & c1
                    tmpMsg = tmpMsg & vbCr & "-   Mixed:" & vbTab & vbTab & vbTab & c2
                    tmpMsg = tmpMsg & vbCr & "-   User:" & vbTab & vbTab & vbTab & c3
                    tmpMsg = tmpMsg & vbCr & "-   UserMixed:" & vbTab & vbTab & c4
                    ' The current class is described only when one is set.
                    If BralaRo.VELMELIN.General.LCCScurrentClass IsNot Nothing Then
                        tmpMsg = tmpMsg & vbCr & "----------------------------------------------------------------------------------------"
                        With BralaRo.VELMELIN.General.LCCScurrentClass
                            tmpMsg = tmpMsg & vbCr & "VELMELIN current class:" & vbTab & vbTab & .VerboselyCode & " (" & .VerboselyName & ")"
                            tmpMsg = tmpMsg & vbCr & "-   IsUserDefined:" & vbTab & vbTab & .IsUserClass
                            tmpMsg = tmpMsg & vbCr & "-   IsMixed:" & vbTab & vbTab & .IsMixed
                        End With
                    End If
                Else
                    tmpMsg = "VELMELIN : not defined!"
                End If
                MsgBox(tmpMsg)
            Case "DEBUGservizio"
                ' DEBUGservizio is accepted but does nothing.
                ExecuteFunction_Base = True
                Exit Function
            Case Else
                ' Unknown commands return False so that ExecuteFunction can report them.
                ExecuteFunction_Base = False
                Exit Function
        End Select
        ' Every known branch that runs to the end of the Select reports its command as handled.
        ExecuteFunction_Base = True
    End Function


#End Region


End Module
