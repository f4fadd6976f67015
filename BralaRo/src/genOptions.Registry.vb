' Loads stored interface settings into the options form's controls and applies them to the running
' application. LoadFromRegistry fills each tab's controls from MainInterface.LoadSetting.
' ApplyFromRegistry pushes the settings out: it rebuilds the main toolstrip, rebuilds the actions
' list from the interface ini file, reloads the legend and sends TNL commands to the map control.
' Both take an optional tab: Nothing processes every tab section, and a given tab limits the work
' to its own section, though LoadFromRegistry's legend section runs whatever tab is passed. The
' slider and checkbox handlers write single settings back and depend on FlagLoadingOP to ignore
' changes made while the controls are being filled.
Imports System.IO
Imports System.Math
Imports BralaRo.GeoVIS

Partial Public Class genOptions
    Inherits System.Windows.Forms.Form

    '_______________ SINGLE TAB FLAGS LOADER ___________________
    Private Sub sldMinSingle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles sldMinSingle.Scroll
        ' Keeps the single threshold at or above the mixed one. If a drag would take it below, it
        ' snaps back to the last accepted value kept in Tag. For example, with mixed at 40 and
        ' single last accepted at 45, dragging single to 30 restores 45.
        If sldMinSingle.Value < sldMinMixed.Value Then
            sldMinSingle.Value = sldMinSingle.Tag
        End If
        ' Tag holds the accepted value, so the next rejected scroll has something to roll back to.
        sldMinSingle.Tag = sldMinSingle.Value
        ' Str puts a leading space before positive numbers, so Trim is needed to get a label such
        ' as "( 45 )".
        lblDot2SegSingle.Text = My.Resources.MenuToolsDot2SegMinSingle & " ( " & Trim(Str(sldMinSingle.Value)) & " )"

    End Sub
    ''' <summary>
    ''' The mixed threshold is saved only when the mouse is released, not on every scroll step.
    ''' ApplyFromRegistry(TabSpecific) then reads the Dot2Seg values back from the store and
    ''' rebuilds the actions tree.
    ''' </summary>
    Private Sub sldMinMixed_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldMinMixed.MouseUp
        ' Str gives a string such as " 40". LoadFromRegistry reads it back with Val, which ignores
        ' the leading space.
        MainInterface.SaveSetting("Interface", "Dot2SegMixed", Str(sldMinMixed.Value))
        ApplyFromRegistry(TabSpecific)
    End Sub

    ''' <summary>
    ''' Mirror of the single-slider rule: mixed may not rise above single. A rejected move restores
    ''' the value kept in Tag.
    ''' </summary>
    Private Sub sldMinMixed_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles sldMinMixed.Scroll
        If sldMinMixed.Value > sldMinSingle.Value Then
            sldMinMixed.Value = sldMinMixed.Tag
        End If
        sldMinMixed.Tag = sldMinMixed.Value
        ' The label is built the same way as the single-threshold label, with Trim removing Str's
        ' leading space.
        lblDot2SegMixed.Text = My.Resources.MenuToolsDot2SegMinMixed & " ( " & Trim(Str(sldMinMixed.Value)) & " )"
    End Sub

    ''' <summary>
    ''' Skipped while FlagLoadingOP is set, so checks set in code during loading do not write the
    ''' setting back or reset the window tools.
    ''' </summary>
    Private Sub chkVelmelinShowWinTools_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkVelmelinShowWinTools.CheckedChanged
        If FlagLoadingOP Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        If sender.Checked Then
            MainInterface.SaveSetting("Interface", "VelmelinShowWinTools", "Show")
        Else
            MainInterface.SaveSetting("Interface", "VelmelinShowWinTools", "Hide")
        End If
        ' Called only after the new Show/Hide value has been written to the store.
        BralaRo.VELMELIN.WindowManagement.WindowToolsReset()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Stores "Yes" or "No". LoadFromRegistry checks for the exact string "Yes", so any other
    ''' stored value loads as unchecked.
    ''' </summary>
    Private Sub chkEnableEditVelmelinSymbology_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkVelmelinAllowSymbEditing.CheckedChanged

        If FlagLoadingOP Then Exit Sub
        Cursor.Current = Cursors.WaitCursor

        If sender.Checked Then
            MainInterface.SaveSetting("Interface", "VelmelinAllowSymbEditing", "Yes")
        Else
            MainInterface.SaveSetting("Interface", "VelmelinAllowSymbEditing", "No")
        End If
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub chkAllowNormalSymbEditWhenVelmelinIsSet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllowNormalSymbEditWhenVelmelinIsSet.CheckedChanged

        If FlagLoadingOP Then Exit Sub
        Cursor.Current = Cursors.WaitCursor

        ' This option is kept only in the shared variable and is not written to the settings store
        ' here. LoadFromRegistry reads it back from the same variable.
        AllowNormalSymbEditWhenVelmelinIsSet = sender.Checked

        Cursor.Current = Cursors.Default

    End Sub

    ' =========================================================================================
    '   ROUTINES PER IL LOADING/DEFAULTING DEI VALORI AL PASSAGGIO DI TAB
    ' =========================================================================================

    Private Sub LoadFromRegistry(Optional ByVal aTab As TabPage = Nothing)

        ' --------------------------------------------------------------------------------------------
        ' --------------------------------------------------------------------------------------------
        ' TAB GENERAL SETTINGS --------------------------------------------------------------------------------------------
        ' --------------------------------------------------------------------------------------------
        Dim flagCurLoading As Boolean
        ' Nothing means "all tabs". Or evaluates both sides, which is harmless here because both
        ' are plain reference comparisons.
        If aTab Is Nothing Or aTab Is TabGeneral Then


            ' Only the exact value "Show" checks the box. A missing key returns the "" default and
            ' leaves it unchecked.
            If MainInterface.LoadSetting("Interface", "ShowCrossBars", "") = "Show" Then
                chkShowBars.Checked = True
            Else
                chkShowBars.Checked = False
            End If


            If MainInterface.LoadSetting("Interface", "ShowTooltipsAllWindows", "") = "Show" Then
                chkShowTooltips.Checked = True
            Else
                chkShowTooltips.Checked = False
            End If


            If MainInterface.LoadSetting("Interface", "ShowTooltipsRaster", "") = "Show" Then
                chkShowTooltipsRaster.Checked = True
            Else
                chkShowTooltipsRaster.Checked = False
            End If


            ' Val turns the stored strings into numbers, and the defaults give white.
            ' Color.FromArgb throws if a stored component falls outside 0 to 255.
            picBackColor.BackColor = Drawing.Color.FromArgb(Val(MainInterface.LoadSetting("Interface", "BackColorR", "255")), Val(MainInterface.LoadSetting("Interface", "BackColorG", "255")), Val(MainInterface.LoadSetting("Interface", "BackColorB", "255")))

            ' The stored string is converted to a number and assigned straight to the slider. A
            ' TrackBar throws if the value lies outside its Minimum to Maximum range.
            sldWinAlpha.Value = Int(MainInterface.LoadSetting("Interface", "WindowsAlpha", "70"))
            picSelectionColor.BackColor = Drawing.Color.FromArgb(Val(MainInterface.LoadSetting("Interface", "SelectionColorR", "255")), Val(MainInterface.LoadSetting("Interface", "SelectionColorG", "255")), Val(MainInterface.LoadSetting("Interface", "SelectionColorB", "192")))
            ' Any value other than "No" or "Center", a missing key included, selects full
            ' synchronisation.
            Dim FlagSyncro As String = MainInterface.LoadSetting("Interface", "WindowsSyncro", "Full")
            Select Case FlagSyncro
                Case "No"
                    radioSyncroNo.Checked = True
                Case "Center"
                    radioSyncroCenter.Checked = True
                Case Else
                    radioSyncroFull.Checked = True
            End Select

            ' "Transparent" and "Outline" pick their own radio buttons. Anything else falls back
            ' to Fill.
            Dim FlagSelectionSymbology As String = MainInterface.LoadSetting("Interface", "SelectionSymbology", "Fill")
            Select Case FlagSelectionSymbology
                Case "Transparent"
                    radioTransparent.Checked = True
                Case "Outline"
                    radioOutline.Checked = True
                Case Else
                    radioFill.Checked = True
            End Select
            ' Maps the size letter to slider positions without regard to case: "S" gives 1, "M"
            ' gives 2 and any other value gives 3. The setting is read twice, once for each test.
            sldOutlineSelSize.Value = IIf(UCase(MainInterface.LoadSetting("Interface", "OutlineSelSize", "M")) = "S", 1, IIf(UCase(MainInterface.LoadSetting("Interface", "OutlineSelSize", "M")) = "M", 2, 3))
            sldRubberSize.Value = Val(MainInterface.LoadSetting("Interface", "RubberSize", "2"))
            ' The label is built like the threshold labels: Trim drops the leading space that Str
            ' adds.
            lblRubberSize.Text = My.Resources.MenuToolsRubberSize & " ( " & Trim(Str(sldRubberSize.Value)) & " )"


            ' Taken from the shared flag rather than the settings store.
            chkShowBoundWindow.Checked = FlagShowSelectionLimit

        End If


        ' --------------------------------------------------------------------------------------------
        ' --------------------------------------------------------------------------------------------
        ' TAB MAIN TOOLBAR CUSTOM MENU -------------------------------------------
        ' --------------------------------------------------------------------------------------------
        If aTab Is Nothing Or aTab Is TabMainToolbar Then

            ' The toolbar checkboxes follow the same rule as the general ones: only the exact
            ' value "Show" checks a box.
            If MainInterface.LoadSetting("Interface", "ShowToolbarTable", "") = "Show" Then
                chkToolbarTable.Checked = True
            Else
                chkToolbarTable.Checked = False
            End If


            If MainInterface.LoadSetting("Interface", "ShowToolbarClipboard", "") = "Show" Then
                chkToolbarClipboard.Checked = True
            Else
                chkToolbarClipboard.Checked = False
            End If

            If MainInterface.LoadSetting("Interface", "ShowToolbarMeasure", "") = "Show" Then
                chkToolbarMeasure.Checked = True
            Else
                chkToolbarMeasure.Checked = False
            End If

            If MainInterface.LoadSetting("Interface", "ShowToolbarVelmelinSettings", "") = "Show" Then
                chkToolbarSettings.Checked = True
            Else
                chkToolbarSettings.Checked = False
            End If

            If MainInterface.LoadSetting("Interface", "ShowToolbarMultipleWindows", "") = "Show" Then
                chkToolbarWindows.Checked = True
            Else
                chkToolbarWindows.Checked = False
            End If

            If MainInterface.LoadSetting("Interface", "ShowToolbarSymbologyType", "") = "Show" Then
                chkToolbarSymbologyType.Checked = True
            Else
                chkToolbarSymbologyType.Checked = False
            End If

        End If

        ' --------------------------------------------------------------------------------------------
        ' --------------------------------------------------------------------------------------------
        ' TAB ACTIONS TREE ORDER ------------------------------
        ' --------------------------------------------------------------------------------------------
        If aTab Is Nothing Or aTab Is TabActionsTree Then
            ' Lists the actions in the current ToolbarUsed order, with the title shown as text and
            ' the Nome kept in Tag to identify each item.
            Dim item As ListViewItem, CurElement As DichiarazioniGeoVIS.ToolbarClass
            ' Cleared first so that reloading the tab does not append duplicates.
            lstActions.Items.Clear()
            For Each CurElement In DichiarazioniGeoVIS.ToolbarUsed
                item = lstActions.Items.Add(CurElement.Titolo) : item.Tag = CurElement.Nome
            Next
        End If

        ' --------------------------------------------------------------------------------------------
        ' --------------------------------------------------------------------------------------------


        ' --------------------------------------------------------------------------------------------
        ' TAB LEGENDS LOADING------------------------------
        ' --------------------------------------------------------------------------------------------

        flagCurLoading = FlagLoadingOP
        ' Raised so that setting the legend checkboxes in code is treated as loading. The caller's
        ' previous value is restored afterwards, so a caller that had already set the flag keeps
        ' it set for the sections that follow.
        FlagLoadingOP = True

        ' A legend type not listed here leaves all three checkboxes as they were.
        Select Case BralaRo.VELMELIN.General.VELMELINCurLegendType
            Case BralaRo.VELMELIN.General.VELMELINLegendType.StandardSingle
                chkStandardSingle.Checked = True
                chkVelmelinSingle.Checked = False
                chkVelmelinMultiple.Checked = False
            Case BralaRo.VELMELIN.General.VELMELINLegendType.VelmelinSingle
                chkStandardSingle.Checked = False
                chkVelmelinSingle.Checked = True
                chkVelmelinMultiple.Checked = False
            Case BralaRo.VELMELIN.General.VELMELINLegendType.VelmelinMultiple
                chkStandardSingle.Checked = False
                chkVelmelinSingle.Checked = False
                chkVelmelinMultiple.Checked = True
            Case Else
                ' LASCIO FARE IL DEFAULTING, SE NECESSARIO
        End Select


        ' The standard-single choice is shown but can never be changed from this form.
        chkStandardSingle.Enabled = False
        lblStandardSingle.Enabled = False

        ' The VELMELIN legend choices are enabled only when VELMELIN reports itself loaded.
        If DichiarazioniGeoVIS.Pro.VELMELIN.IsLoaded(False) = False Then
            chkVelmelinSingle.Enabled = False : lblVelmelinSingle.Enabled = False
            chkVelmelinMultiple.Enabled = False : lblVelmelinMultiple.Enabled = False
        Else
            chkVelmelinSingle.Enabled = True : lblVelmelinSingle.Enabled = True
            chkVelmelinMultiple.Enabled = True : lblVelmelinMultiple.Enabled = True
        End If

        ' Restores the caller's loading state rather than forcing it to False.
        FlagLoadingOP = flagCurLoading


        ' --------------------------------------------------------------------------------------------
        ' TAB VELMELIN
        ' --------------------------------------------------------------------------------------------
        If aTab Is Nothing Or aTab Is TabSpecific Then

            ' The range is set before the values so that stored values from 10 to 100 are
            ' accepted. A stored value outside that range makes the assignment throw.
            sldMinSingle.Minimum = 10 : sldMinSingle.Maximum = 100
            sldMinMixed.Minimum = 10 : sldMinMixed.Maximum = 100

            ' When a key is missing, the Dot2Seg defaults are used. Val tolerates the leading
            ' space written by Str.
            sldMinSingle.Value = Val(MainInterface.LoadSetting("Interface", "Dot2SegSingle", Dot2SegSingleDefault))
            sldMinMixed.Value = Val(MainInterface.LoadSetting("Interface", "Dot2SegMixed", Dot2SegMixedDefault))

            ' The stored value must be exactly "Show" for the box to be checked, matching what the
            ' checkbox handler writes.
            If MainInterface.LoadSetting("Interface", "VelmelinShowWinTools", "") = "Show" Then
                chkVelmelinShowWinTools.Checked = True
            Else
                chkVelmelinShowWinTools.Checked = False
            End If


            If MainInterface.LoadSetting("Interface", "VelmelinAllowSymbEditing", "") = "Yes" Then
                chkVelmelinAllowSymbEditing.Checked = True
            Else
                chkVelmelinAllowSymbEditing.Checked = False
            End If

            ' Read from the shared variable that the matching checkbox handler sets.
            chkAllowNormalSymbEditWhenVelmelinIsSet.Checked = AllowNormalSymbEditWhenVelmelinIsSet
        End If

    End Sub


    ''' <summary>
    ''' Applies the stored settings to the live application for the chosen tab, or for every section
    ''' when aTab is Nothing. If the ini file is missing and the defaults cannot be restored, it
    ''' returns early and skips all later sections.
    ''' </summary>
    Private Sub ApplyFromRegistry(Optional ByVal aTab As TabPage = Nothing)
        Dim stIniFileContent As StreamReader, stTempoCurAction As String
        Dim stCurLine As String, flagNeedToRegenerateMenu As Boolean = False


        If aTab Is Nothing Or aTab Is TabMainToolbar Then
            ' Rebuilds the main toolstrip from the current settings.
            MainInterface.ToolstripMainMake(MainForm.ToolStripMain)

        End If

        ' --------------------------------------------------------------------------------------------
        ' TAB ACTIONS TREE MEMORY DEFINE
        ' --------------------------------------------------------------------------------------------

        If aTab Is Nothing Or aTab Is TabActionsTree Then

            ' Recreates the ini file from the action-tree defaults when it is missing. If that
            ' reset reports failure, the whole sub exits, so the VELMELIN, legend and general
            ' sections are not applied.
            If File.Exists(Settings.AppInterfaceIniFile) = False Then
                If ResetSettingsToDefault(TabActionsTree, "") = False Then Exit Sub
            End If

            ' The used list is emptied and refilled in the order the actions appear in the file.
            DichiarazioniGeoVIS.ToolbarUsed.Clear()
            stIniFileContent = New StreamReader(Settings.AppInterfaceIniFile)
            Try
            Do While stIniFileContent.EndOfStream = False
                ' RICAVA IL TESTO DELL'ACTION FROM REGISTRY ---------------------------  
                stCurLine = stIniFileContent.ReadLine
                ' Each line has a fixed layout: a keyword in the first 30 characters, compared
                ' without case, then the action name from column 30 on. Lines shorter than
                ' 30 characters are skipped.
                If stCurLine.Length >= 30 AndAlso String.Compare(Trim(stCurLine.Substring(0, 30)), "ACTION", True) = 0 Then
                    ' For example, a line with "ACTION" padded out to 30 characters and followed
                    ' by an action name yields that trimmed name.
                    stTempoCurAction = Trim(stCurLine.Substring(30))

                    ' Names that are not in ToolbarAll are skipped without error.
                    If DichiarazioniGeoVIS.ToolbarAll.Contains(stTempoCurAction) Then
                        DichiarazioniGeoVIS.ToolbarUsed.Add(DichiarazioniGeoVIS.ToolbarAll(stTempoCurAction))

                        ' For the region-of-interest action, the reset and restore menu items are
                        ' set to opposite states. With no current ROI, only restore is enabled;
                        ' otherwise only reset is enabled.
                        If String.Compare(stTempoCurAction, "MadCatRegionOfInterest", True) = 0 Then
                            If Settings.ROIcurrent = "" Then
                                MainInterface.ToolMenuEnable("MCMLresetSel", False)
                                MainInterface.ToolMenuEnable("MCMLrestoreSel", True)
                            Else
                                MainInterface.ToolMenuEnable("MCMLresetSel", True)
                                MainInterface.ToolMenuEnable("MCMLrestoreSel", False)
                            End If
                        End If
                    End If

                End If
            Loop
            Finally
            ' The reader is closed however the loop ends.
            stIniFileContent.Close()
            End Try

            ' Rebuilds and resets the actions tree from the new list. The flag stops the VELMELIN
            ' section below from rebuilding it a second time.
            MainInterface.ActionsTreeMake()
            MainInterface.ActionTreeReset(Nothing, Nothing)
            flagNeedToRegenerateMenu = True

        End If
        ' --------------------------------------------------------------------------------------------


        ' --------------------------------------------------------------------------------------------
        ' TAB VELMELIN ------------------------------------------------------------
        ' --------------------------------------------------------------------------------------------
        If aTab Is Nothing Or aTab Is TabSpecific Then

            ' Both thresholds are read back from the settings store, not from the sliders, so a
            ' value that has not been saved is not applied.
            Dot2SegSingle = MainInterface.LoadSetting("Interface", "Dot2SegSingle", Dot2SegSingleDefault)
            Dot2SegMixed = MainInterface.LoadSetting("Interface", "Dot2SegMixed", Dot2SegMixedDefault)
            ' The tree is rebuilt here only when the actions section has not already done it in
            ' this call.
            If flagNeedToRegenerateMenu = False Then
                MainInterface.ActionsTreeMake()
                MainInterface.ActionTreeReset(Nothing, Nothing)
            End If
        End If

        ' --------------------------------------------------------------------------------------------
        ' --------------------------------------------------------------------------------------------
        ' TAB LEGENDS LOADING------------------------------
        ' --------------------------------------------------------------------------------------------
        If aTab Is Nothing Or aTab Is TabLegends Then

            ' Only the two VELMELIN legend types reload the main layer's polygon legend. Other types
            ' leave it as it is.
            Select Case BralaRo.VELMELIN.General.VELMELINCurLegendType
                Case BralaRo.VELMELIN.General.VELMELINLegendType.VelmelinSingle, BralaRo.VELMELIN.General.VELMELINLegendType.VelmelinMultiple
                    ' The legend is loaded for the main layer's polygons using the current
                    ' VELMELIN legend type.
                    BralaRo.GeoVIS.Servizio.LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, BralaRo.VELMELIN.General.VELMELINCurLegendType, "")
                Case Else
                    ' LASCIO FARE IL DEFAULTING, SE NECESSARIO
            End Select
        End If
        ' --------------------------------------------------------------------------------------------
        ' TAB GENERAL SETTINGS --------------------------------------------------------------------------------------------
        ' --------------------------------------------------------------------------------------------
        If aTab Is Nothing Or aTab Is TabGeneral Then

            With MainForm.ShArcMF
                ' The stored RGB strings are passed unchanged, separated by spaces, with 255 255
                ' 255 when the keys are missing.
                .TNLexecute("SET_BACK_COLOR " & MainInterface.LoadSetting("Interface", "BackColorR", "255") & " " & MainInterface.LoadSetting("Interface", "BackColorG", "255") & " " & MainInterface.LoadSetting("Interface", "BackColorB", "255"))
            End With
            Dim FlagSyncro As String = MainInterface.LoadSetting("Interface", "WindowsSyncro", "Full")
            ' "No" unlinks all four viewers. "Center" links them and keeps the same centre. Any
            ' other value links them and keeps the same cell size, which matches the "Full"
            ' default used when loading.
            If FlagSyncro = "No" Then
                ' Viewers are addressed by index 0 to 3, so exactly four are configured.
                MainForm.ShArcMultiViewerMain(0).IsLinked = False
                MainForm.ShArcMultiViewerMain(1).IsLinked = False
                MainForm.ShArcMultiViewerMain(2).IsLinked = False
                MainForm.ShArcMultiViewerMain(3).IsLinked = False
            ElseIf FlagSyncro = "Center" Then
                MainForm.ShArcMultiViewerMain(0).IsLinked = True
                MainForm.ShArcMultiViewerMain(1).IsLinked = True
                MainForm.ShArcMultiViewerMain(2).IsLinked = True
                MainForm.ShArcMultiViewerMain(3).IsLinked = True
                ' The refresh behaviour is set only in the linked cases. The "No" branch leaves
                ' the previous behaviour in place.
                MainForm.ShArcMultiViewerMain.ViewersRefreshBehavior = GeoVIS.ViewsRefreshBehavior.SameCenter
            Else
                MainForm.ShArcMultiViewerMain(0).IsLinked = True
                MainForm.ShArcMultiViewerMain(1).IsLinked = True
                MainForm.ShArcMultiViewerMain(2).IsLinked = True
                MainForm.ShArcMultiViewerMain(3).IsLinked = True
                MainForm.ShArcMultiViewerMain.ViewersRefreshBehavior = GeoVIS.ViewsRefreshBehavior.SameCellsize
            End If


            With MainForm.ShArcMF
                ' Same pattern as the back colour, with 255 255 192 used when the keys are
                ' missing.
                .TNLexecute("SELECTION_COLOR " & MainInterface.LoadSetting("Interface", "SelectionColorR", "255") & " " & MainInterface.LoadSetting("Interface", "SelectionColorG", "255") & " " & MainInterface.LoadSetting("Interface", "SelectionColorB", "192"))
            End With
            Dim FlagSelectionSymbology As String = MainInterface.LoadSetting("Interface", "SelectionSymbology", "Fill")
            ' Only "Outline" sends OUTLINED. "Transparent" and any other value send FILLED.
            If FlagSelectionSymbology = "Transparent" Then
                MainForm.ShArcMF.TNLexecute("SELECTION_FILL FILLED")
            ElseIf FlagSelectionSymbology = "Outline" Then
                Dim curSelSize As String = MainInterface.LoadSetting("Interface", "OutlineSelSize", "M")
                ' The size string is sent exactly as stored, for example "M", with no case change.
                MainForm.ShArcMF.TNLexecute("SELECTION_FILL OUTLINED " & curSelSize)
            Else
                MainForm.ShArcMF.TNLexecute("SELECTION_FILL FILLED")
            End If
            ' RubberSize is kept as the stored string, "2" by default, and passed as is in the
            ' rubber-band command below.
            RubberSize = MainInterface.LoadSetting("Interface", "RubberSize", "2")
            MainForm.ShArcMF.TNLexecute("SELECTION_RUBBER POLYGON " & RubberSize)
            ' Sent after the selection commands, as the last command of the general section.
            MainForm.ShArcMF.TNLexecute("DIGIT_STOP")


        End If

    End Sub

End Class
