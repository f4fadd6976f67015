' Keeps the map application's tool menus and active theme in step with a TNL engine reached
' through MainForm.ShArcMF, whose TNLrequest queries and TNLexecute commands are plain strings
' such as "THEME_ACTIVATE |name|". ToolMenuCheck sets check marks or colours on menu and list
' items registered in ToolMenuCheckedColl, grouping them by the type held in each item's tag.
' SetActiveTheme picks a theme from a dialog, a given name or the themes combo, activates it in
' the engine, mirrors it in MainForm.comboThemes, can make all its components visible and can
' offer to apply VELMELIN settings. SetAttribute asks the engine for a theme's attribute names and
' lets the user pick one, and ActiveVisibleRasterTheme activates the first raster theme visible in
' a view. Option Compare Text makes every = and Select Case string test here ignore case.
Option Compare Text
Option Explicit On
Imports QUARELIO.AudioUtilities
Imports System.Diagnostics.Process
Imports System.Runtime.InteropServices
Imports System.Threading.Thread
Imports BralaRo.CoordinateSystems
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.VELMELIN
Imports BralaRo.VELMELIN.SHOmanagement

Partial Module MainInterface

    ''' <summary>
    ''' Marks the item registered for Cmd as checked or not. Items whose tag type is FROMSHARC or
    ''' FROMGEOVIS are set alone, and three commands take their state from the live window or engine
    ''' instead of FlagCheck. Other types act as a group: checking one item clears the others with
    ''' the same Tipo, and items with any other Tipo are reset to their stored
    ''' PreviousCheckedStatus.
    ''' </summary>
    Public Sub ToolMenuCheck(ByVal Cmd As String, Optional ByVal FlagCheck As Boolean = True)

        ' An empty registry leaves nothing to update, so the search below is skipped.
        If ToolMenuCheckedColl.Count = 0 Then Exit Sub

        Dim FoundType As String = ""

        ' Only the first matching entry decides the type, and the match ignores case under Option
        ' Compare Text. If no entry matches, FoundType stays empty and the group branch below runs
        ' with an empty type.
        For Each Tool As DichiarazioniGeoVIS.ToolMenuChecked In ToolMenuCheckedColl
            If Tool.Cmd = UCase(Cmd) Then
                FoundType = CStr(UCase(Tool.ToolMenu.tag))
                Exit For
            End If
        Next Tool

        ' Items tagged ENABLEBLE are never changed by this method.
        If FoundType = "ENABLEBLE" Then Exit Sub

        If FoundType = "FROMSHARC" Or FoundType = "FROMGEOVIS" Then
            For Each Tool As DichiarazioniGeoVIS.ToolMenuChecked In ToolMenuCheckedColl
                If Tool.Cmd = UCase(Cmd) Then
                    ' Select Case also compares without case, so an entry stored as GOGLSHOW still
                    ' reaches the "GOGLshow" case. For these three commands the caller's FlagCheck
                    ' is replaced by the real state: the engine's Google interface flag, or
                    ' whether the legend or themes manager window is visible. The mark therefore
                    ' follows what is on screen.
                    Select Case Tool.Cmd
                        Case "GOGLshow"
                            If MainForm.ShArcMF.TNLrequest("GOOGLE_INTERFACE_ISOPEN") = "1" Then
                                FlagCheck = True
                            Else
                                FlagCheck = False
                            End If
                        Case "LCCStoggleLegend"
                            If velmelinLegend.Visible Then
                                FlagCheck = True
                            Else
                                FlagCheck = False
                            End If
                        Case "GENEtoggleWinThemes"
                            If madThemesManager.Visible Then
                                FlagCheck = True
                            Else
                                FlagCheck = False
                            End If
                    End Select
                    ' Menu items show the state as a check mark and list view items as the active
                    ' or default fore colour. PreviousCheckedStatus records the state so that
                    ' later calls for other groups can restore it.
                    If TypeOf Tool.ToolMenu Is ToolStripItem Or TypeOf Tool.ToolMenu Is System.Windows.Forms.ToolStripMenuItem Then
                        If FlagCheck Then
                            Tool.ToolMenu.CheckState = CheckState.Checked
                            Tool.PreviousCheckedStatus = CheckState.Checked
                        Else
                            Tool.ToolMenu.CheckState = CheckState.Unchecked
                            Tool.PreviousCheckedStatus = CheckState.Unchecked
                        End If
                    ElseIf TypeOf Tool.ToolMenu Is ListViewItem Then
                        If FlagCheck Then
                            Tool.ToolMenu.ForeColor = DichiarazioniGeoVIS.Settings.ToolMenuColorActive
                            Tool.PreviousCheckedStatus = True
                        Else
                            Tool.ToolMenu.ForeColor = DichiarazioniGeoVIS.Settings.ToolMenuColorDefault
                            Tool.PreviousCheckedStatus = False
                        End If
                    End If
                End If
            Next Tool
        Else
            For Each Tool As DichiarazioniGeoVIS.ToolMenuChecked In ToolMenuCheckedColl
                ' Tipo is compared with the type read from the found item's tag, so all entries
                ' sharing that type form one group.
                If Tool.Tipo = FoundType Then
                    If Tool.Cmd = UCase(Cmd) Then
                        If TypeOf Tool.ToolMenu Is ToolStripItem Or TypeOf Tool.ToolMenu Is System.Windows.Forms.ToolStripMenuItem Then
                            If FlagCheck Then
                                Tool.ToolMenu.CheckState = CheckState.Checked
                                Tool.PreviousCheckedStatus = CheckState.Checked
                            Else
                                Tool.ToolMenu.CheckState = CheckState.Unchecked
                                Tool.PreviousCheckedStatus = CheckState.Unchecked
                            End If
                        ElseIf TypeOf Tool.ToolMenu Is ListViewItem Then
                            If FlagCheck Then
                                Tool.ToolMenu.ForeColor = DichiarazioniGeoVIS.Settings.ToolMenuColorActive
                                Tool.PreviousCheckedStatus = True
                            Else
                                Tool.ToolMenu.ForeColor = DichiarazioniGeoVIS.Settings.ToolMenuColorDefault
                                Tool.PreviousCheckedStatus = False
                            End If
                        End If
                    Else
                        ' Other members of the group are cleared only when an item is being
                        ' checked; unchecking one item leaves its siblings as they are. Example:
                        ' with A and B in one group, ToolMenuCheck("A") checks A and clears B,
                        ' while ToolMenuCheck("A", False) clears only A.
                        If TypeOf Tool.ToolMenu Is ToolStripItem Or TypeOf Tool.ToolMenu Is System.Windows.Forms.ToolStripMenuItem Then
                            If FlagCheck Then
                                Tool.ToolMenu.CheckState = CheckState.Unchecked
                                Tool.PreviousCheckedStatus = CheckState.Unchecked
                            End If
                        ElseIf TypeOf Tool.ToolMenu Is ListViewItem Then
                            If FlagCheck Then
                                Tool.ToolMenu.ForeColor = DichiarazioniGeoVIS.Settings.ToolMenuColorDefault
                                Tool.PreviousCheckedStatus = False
                            End If
                        End If
                    End If
                Else
                    ' Entries outside the group get back their stored state. For list view items
                    ' the stored value is applied to Selected rather than to the colour.
                    If TypeOf Tool.ToolMenu Is ToolStripItem Or TypeOf Tool.ToolMenu Is System.Windows.Forms.ToolStripMenuItem Then
                        Tool.ToolMenu.CheckState = Tool.PreviousCheckedStatus
                        Tool.PreviousCheckedStatus = Tool.ToolMenu.CheckState
                    ElseIf TypeOf Tool.ToolMenu Is ListViewItem Then
                        Tool.ToolMenu.Selected = Tool.PreviousCheckedStatus
                        Tool.PreviousCheckedStatus = Tool.ToolMenu.Selected
                    End If
                End If
            Next Tool
        End If
    End Sub

    ''' <summary>
    ''' Returns True when a theme was activated or confirmed. The three layer flags limit which of
    ''' the main, samples and extra layers may be chosen. AskUser always opens the chooser, while
    ''' Direct and ByCombo try the given name or the combo text. When that theme is not allowed,
    ''' they re-enter this function once in AskUser mode, which never calls itself again.
    ''' FlagMakeVisible makes all components of the chosen theme visible, and FlagAskVelmelinCoding
    ''' allows the VELMELIN prompt.
    ''' </summary>
    Public Function SetActiveTheme(ByVal ActivationType As DichiarazioniGeoVIS.ThemeActivationType, Optional ByVal ThmName As String = "", Optional ByVal FlagMain As Boolean = True, Optional ByVal FlagSamples As Boolean = True, Optional ByVal FlagExtra As Boolean = True, Optional ByVal FlagMakeVisible As Boolean = True, Optional ByVal FlagAskVelmelinCoding As Boolean = False) As Boolean
        Dim FoundTheme As String
        SetActiveTheme = False

        ' While the engine reports the dot grid as open, no theme change is allowed. The combo is
        ' put back to the engine's active theme, which undoes a selection the user just made, and
        ' False is returned.
        If MainForm.ShArcMF.TNLrequest("DOTGRID_ISOPEN") = "1" Then
            MainForm.comboThemes.Text = MainForm.ShArcMF.TNLrequest("THEME_ACTIVE")
            Beep()
            Exit Function
        End If

        ' All input flag are set to false, error
        If (FlagMain = False And FlagSamples = False And FlagExtra = False) Then
            MsgBox(My.Resources.ErrorFunctionNotUsable)
            Exit Function
        End If

        If ActivationType = ThemeActivationType.AskUser Then

            ' Radio buttons for layers the caller disallowed are disabled. The radio matching the
            ' combo text is preselected only if its layer is allowed. LoadBaseLayerSelection is
            ' called once the radios are set, before the dialog is shown.
            genSelectTheme.radioMain.Enabled = FlagMain
            genSelectTheme.radioSamples.Enabled = FlagSamples
            genSelectTheme.radioExtra.Enabled = FlagExtra
            Select Case MainForm.comboThemes.Text
                Case Settings.LayerMain
                    If FlagMain Then genSelectTheme.radioMain.Checked = True
                Case My.Resources.ThemeMadCatSamplesLayer
                    If FlagSamples Then genSelectTheme.radioSamples.Checked = True
                Case My.Resources.ThemeMadCatExtraLayer
                    If FlagExtra Then genSelectTheme.radioExtra.Checked = True
            End Select

            genSelectTheme.LoadBaseLayerSelection()

            ' Dialog per la scelta del base layer di un determinato Theme
            If genSelectTheme.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then
                ' Attenzione: Solo in questo caso ho scelto un theme mentre tutti gli altri casi in genere viene visualizzato
                ' un Msgbox !
                If genSelectTheme.Tag <> "" Then
                    ' The VELMELIN prompt appears only when the active theme actually changes, not
                    ' when the same theme is picked again.
                    If MainForm.ShArcMF.TNLrequest("THEME_ACTIVE") <> genSelectTheme.Tag Then
                        ' Activation goes through the engine first, so the Theme counts and
                        ' CurTheme read below refer to the newly active theme.
                        MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE |" & genSelectTheme.Tag & "|")

                        ' Se esistono Poligoni caricati nel tema selezionato 
                        ' il ritorno è 1 se il tema contiene anche punti il numero viene sommato per cui il ritorno finale è > 1
                        ' altrimenti solo punti.
                        Dim ThemeIsVelmelin As Int32
                        Dim ThemeCardIsLoaded As Boolean
                        ThemeCardIsLoaded = Pro.VELMELIN.IsLoaded()
                        ' Bitwise Or of a 0/1 polygon flag with the point count: 3 polygons and 4
                        ' points give 1 Or 4 = 5, no polygons and 4 points give 4, and an empty
                        ' theme gives 0. The test below combines this Int32 with Booleans through
                        ' And, where True is -1. It therefore passes for any non-zero value when
                        ' both flags are True, so a points-only theme also prompts.
                        ThemeIsVelmelin = CInt(If(Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.Current) > 0, 1, 0)) Or Theme.ThemeNumPoints(DichiarazioniGeoVIS.ThemeType.Current)
                        ' Tema in Current è VELMELIN
                        If ThemeIsVelmelin And FlagAskVelmelinCoding And ThemeCardIsLoaded Then
                            ' Se la CARD è caricata chiedo se modificare i Settings secondo la current
                            If MsgBox(Replace(Expression:=My.Resources.InfoCodeWithVELMELIN, Find:="current theme", Replacement:=UCase(CurTheme)), vbYesNo) = vbYes Then
                                ' *** Module VELMELIN di TNL ***
                                Pro.VELMELIN.ApplySettings(MainForm.ShArcMF, Theme.CurTheme)
                                ' After the engine applies VELMELIN settings to the current theme,
                                ' the single-class polygon legend is loaded from the default SHO
                                ' path. The theme's FillType is then set from
                                ' LegendSetFillTypeFromLegend.
                                LoadLegendSHO(Theme.CurTheme, DichiarazioniGeoVIS.FeatureType.Polygons, VELMELINLegendType.VelmelinSingle, SHOdefaultPath())
                                Settings.GeneralThemes()(Theme.CurTheme).FillType = LegendSetFillTypeFromLegend(Theme.CurTheme)
                            End If
                        End If

                    End If

                    ' The combo is synced here even when the chosen theme was already active. The
                    ' result becomes True whenever the dialog returned a non-empty name.
                    If MainForm.comboThemes.Text <> genSelectTheme.Tag Then MainForm.comboThemes.Text = genSelectTheme.Tag

                    ' Rende visibili se richiesto
                    If FlagMakeVisible And (Not ComponentGetVisibility(ActiveViewIndex, genSelectTheme.Tag, DichiarazioniGeoVIS.VisibilityCompTypeGet.Points) Or
                       Not ComponentGetVisibility(ActiveViewIndex, genSelectTheme.Tag, DichiarazioniGeoVIS.VisibilityCompTypeGet.Arcs) Or
                       Not ComponentGetVisibility(ActiveViewIndex, genSelectTheme.Tag, DichiarazioniGeoVIS.VisibilityCompTypeGet.Polygons) Or
                       Not ComponentGetVisibility(ActiveViewIndex, genSelectTheme.Tag, DichiarazioniGeoVIS.VisibilityCompTypeGet.Raster)) Then

                        ' If any one of points, arcs, polygons or raster is hidden in the active
                        ' view, all four are made visible together. When all four are already
                        ' visible, nothing is set.
                        ComponentSetVisibility(ActiveViewIndex, genSelectTheme.Tag, DichiarazioniGeoVIS.VisibilityCompTypeSet.All, True)
                    End If

                    ' Se il Madthemesmanager è visibile aggiorna l'interfaccia
                    If madThemesManager.Visible = True Then
                        ' The themes manager is reset for the active view only while it is
                        ' showing.
                        madThemesManager.ResetInterfaccia(CInt(ActiveViewIndex))
                    End If

                    ' Il theme è stato attivato 
                    SetActiveTheme = True
                End If
            End If

        Else

            ' ************  Modalita di scelta della theme da combo o tastiera     ******************
            FoundTheme = ""

            ' Se la richiesta è dal combo box allora ThmName è Nothing 
            Select Case ActivationType
                ' Direct accepts ThmName only if it is one of the combo's items. An empty or
                ' unknown name leaves FoundTheme empty, which ends in the chooser dialog below.
                Case ThemeActivationType.Direct
                    ' Se la richiesta è diretta
                    If ThmName <> "" Then
                        If MainForm.comboThemes.Items.Contains(ThmName) Then FoundTheme = ThmName
                    End If

                Case ThemeActivationType.ByCombo
                    ' ByCombo ignores ThmName and uses whatever the combo currently shows.
                    FoundTheme = MainForm.comboThemes.Text
            End Select

            ' Se il Tema è Main o Samples sono consetite
            Select Case FoundTheme
                ' Only the three known layers can succeed, each gated by its flag; any other name,
                ' including an empty one, leaves the result False. Example: if the combo shows the
                ' extra layer and FlagExtra is False, the chooser opens with the extra radio
                ' disabled.
                Case Settings.LayerMain
                    If FlagMain Then SetActiveTheme = True
                Case My.Resources.ThemeMadCatSamplesLayer
                    If FlagSamples Then SetActiveTheme = True
                Case My.Resources.ThemeMadCatExtraLayer
                    If FlagExtra Then SetActiveTheme = True
            End Select

            If SetActiveTheme = True Then

                ' Attiva il tema desiderato se non è gia attivo
                If MainForm.ShArcMF.TNLrequest("THEME_ACTIVE") <> FoundTheme Then
                    ' The VELMELIN prompt below is limited to ByCombo. A Direct call activates
                    ' without asking, even when FlagAskVelmelinCoding is True.
                    MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE |" & FoundTheme & "|")

                    ' *** SOLO NEL CASO DI CAMBIO TEMA PER ESEMPIO DAL COMBO ***
                    If ActivationType = ThemeActivationType.ByCombo Then
                        ' Se esistono Poligoni caricati nel tema selezionato 
                        ' il ritorno è 1 se il tema contiene anche punti il numero viene sommato per cui il ritorno finale è > 1
                        ' altrimenti solo punti.
                        Dim ThemeIsVelmelin As Int32
                        Dim ThemeCardIsLoaded As Boolean
                        ThemeCardIsLoaded = Pro.VELMELIN.IsLoaded()
                        ThemeIsVelmelin = CInt(If(Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.Current) > 0, 1, 0)) Or Theme.ThemeNumPoints(DichiarazioniGeoVIS.ThemeType.Current)

                        ' Tema in Current è VELMELIN
                        If ThemeIsVelmelin And FlagAskVelmelinCoding And ThemeCardIsLoaded Then
                            ' Se la CARD è caricata chiedo se modificare i Settings secondo la current
                            If MsgBox(Replace(Expression:=My.Resources.InfoCodeWithVELMELIN, Find:="current theme", Replacement:=UCase(CurTheme)), vbYesNo) = vbYes Then
                                ' *** Module VELMELIN di TNL ***
                                Pro.VELMELIN.ApplySettings(MainForm.ShArcMF, Theme.CurTheme)
                                LoadLegendSHO(Theme.CurTheme, DichiarazioniGeoVIS.FeatureType.Polygons, VELMELINLegendType.VelmelinSingle, SHOdefaultPath())
                                Settings.GeneralThemes()(Theme.CurTheme).FillType = LegendSetFillTypeFromLegend(Theme.CurTheme)
                            End If
                        End If

                    End If
                End If

                ' The combo is synced and visibility is applied even when the theme was already
                ' active.
                If FoundTheme <> MainForm.comboThemes.Text Then MainForm.comboThemes.Text = FoundTheme

                ' Rende visibili se richiesto
                If FlagMakeVisible And (Not ComponentGetVisibility(ActiveViewIndex, FoundTheme, DichiarazioniGeoVIS.VisibilityCompTypeGet.Points) Or
                   Not ComponentGetVisibility(ActiveViewIndex, FoundTheme, DichiarazioniGeoVIS.VisibilityCompTypeGet.Arcs) Or
                   Not ComponentGetVisibility(ActiveViewIndex, FoundTheme, DichiarazioniGeoVIS.VisibilityCompTypeGet.Polygons) Or
                   Not ComponentGetVisibility(ActiveViewIndex, FoundTheme, DichiarazioniGeoVIS.VisibilityCompTypeGet.Raster)) Then

                    ComponentSetVisibility(ActiveViewIndex, FoundTheme, DichiarazioniGeoVIS.VisibilityCompTypeSet.All, True)
                    ' Unlike the dialog path, this path redraws the main viewer after changing
                    ' visibility.
                    MainForm.ShArcMultiViewerMain.Refresh()
                End If

                ' Se il Madthemesmanager è visibile aggiorna l'interfaccia
                If madThemesManager.Visible = True Then
                    madThemesManager.ResetInterfaccia(CInt(ActiveViewIndex))
                End If

            Else
                ' When no allowed theme was found, the call falls back to the chooser dialog.
                ' FlagMakeVisible and FlagAskVelmelinCoding are not passed on, so the dialog path
                ' makes the theme visible and does not ask about VELMELIN coding.
                SetActiveTheme = SetActiveTheme(ThemeActivationType.AskUser, FoundTheme, FlagMain, FlagSamples, FlagExtra)
            End If

        End If

    End Function

    ''' <summary>
    ''' Shows the attribute names the engine reports for the theme's points, arcs or polygons and
    ''' returns the one the user confirms. It returns an empty string on cancel, on an empty choice,
    ''' or when the theme has no attributes.
    ''' </summary>
    Public Function SetAttribute(ByVal FeatureType As DichiarazioniGeoVIS.FeatureType, ByVal ThemeName As String, Optional ByVal AttrDefault As String = "", Optional ByVal Title As String = "") As String

        Dim valore As String
        Dim AttrItem As String
        Dim AllAttr As String()

        ' Every feature type other than points and arcs is requested as POLYGON.
        Select Case FeatureType
            Case DichiarazioniGeoVIS.FeatureType.Points
                AllAttr = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" + ThemeName + "| POINT"), ",")
            Case DichiarazioniGeoVIS.FeatureType.Arcs
                AllAttr = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" + ThemeName + "| ARC"), ",")
            Case Else
                AllAttr = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" + ThemeName + "| POLYGON"), ",")
        End Select

        ' The engine's answer is a comma-separated list. An empty answer splits into one empty
        ' element, which is treated the same as no attributes.
        If AllAttr.Length < 1 OrElse (AllAttr.Length = 1 AndAlso AllAttr(0) = "") Then
            Beep()
            MsgBox(My.Resources.ErrorNoAttributeAvailable)
            Return ""
        End If

        valore = ""

        genSelectAttribute.listAttribute.Items.Clear()
        ' Names are listed in the engine's order. The default is matched without case, and if
        ' several names match, the last one stays selected. With no match, this loop preselects
        ' nothing.
        For Each AttrItem In AllAttr
            Dim att As String = AttrItem
            genSelectAttribute.listAttribute.Items.Add(att)
            If LCase(att) = LCase(AttrDefault) Then
                genSelectAttribute.listAttribute.SelectedIndex = genSelectAttribute.listAttribute.Items.Count - 1
            End If
        Next

        ' The form's Tag carries the title into the dialog and the chosen name back out. An empty
        ' Title leaves Tag as it was.
        If Not Title = String.Empty Then genSelectAttribute.Tag = Title

        If genSelectAttribute.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then
            If genSelectAttribute.Tag <> "" Then
                valore = CStr(genSelectAttribute.Tag)
            End If
        End If
        ' The form is closed only after its Tag has been read.
        genSelectAttribute.Close()

        SetAttribute = valore

    End Function

    ''' <summary>
    ''' Walks the configured themes in order from index 1 and stops at the first image or image-grid
    ''' theme whose raster is visible in ViewIndex. It activates that theme in the engine if it is
    ''' not active already and returns True. It returns False and leaves the active theme unchanged
    ''' when no such theme is visible or no themes are configured.
    ''' </summary>
    Public Function ActiveVisibleRasterTheme(ByVal ViewIndex As Long) As Boolean

        ActiveVisibleRasterTheme = False
        Dim ThemeName As String

        For NumTheme = 1 To Settings.GeneralThemes.CountThemes
            If Settings.GeneralThemes.Item(NumTheme).ThemeType = GeoVISpro.ThemeType.ImgGrid Or
                Settings.GeneralThemes.Item(NumTheme).ThemeType = GeoVISpro.ThemeType.Image Then
                ThemeName = Settings.GeneralThemes.Item(NumTheme).InternalName
                If ComponentGetVisibility(ViewIndex, ThemeName, DichiarazioniGeoVIS.VisibilityCompTypeGet.Raster) Then
                    ' The engine is told to switch only when a different theme is active.
                    If Not MainForm.ShArcMF.TNLrequest("THEME_ACTIVE") = ThemeName Then MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE |" + ThemeName + "|")
                    ActiveVisibleRasterTheme = True
                    Exit For
                End If
            End If
        Next NumTheme

    End Function

End Module
