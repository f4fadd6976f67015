' Rebuilds the main window for one interface variant, setting the variant's name, title, icon and,
' for MadCat and FRA, its theme list and layer names. ResetInterfaccia works in a fixed order:
' functions and toolbars first, then the variant-specific settings and window title, then
' tooltips, then the viewer options when asked, and last the menu, main toolstrip and actions
' tree. Splash messages report each step only while the splash screen is visible. Text comparison
' mode makes every setting check below case-insensitive, so a stored "hide" or "HIDE" matches
' "Hide".
Option Compare Text

Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.VELMELIN

Partial Module MainInterface

#Region "INTERFACCIA"
    ''' <summary>
    ''' The InterfaceType argument chooses the variant's texts and layers. ReInizializeAllVars
    ''' decides whether viewer and tooltip options are reapplied from saved settings; when it is
    ''' False, those options keep their current state.
    ''' </summary>
    Public Sub ResetInterfaccia(ByVal InterfaceType As InterfaceType, ByVal ReInizializeAllVars As Boolean)

        ' This only ever collapses the panel; when FlagPRO is True, the panel keeps whatever state
        ' it already had.
        If Not FlagPRO Then MainForm.SplitContainer3.Panel2Collapsed = True

        ' The same visibility guard comes before every step, so calls made after startup run
        ' without splash output.
        If appSplash.Visible Then appSplash.Message(My.Resources.InfoResetSetSpecInterface)

        'restart variabili that distinguish the 2 interfaces
        Settings.InterfaceType = InterfaceType
        ' Both settings get the same value, so code reading either one sees the new variant.
        Settings.AppInterface = InterfaceType

        'declare and set Functions
        If appSplash.Visible Then appSplash.Message(My.Resources.InfoResetStartDefineTools)
        ' Functions and toolbars are set up before the variant switch, while the menu and main
        ' toolstrip are built only at the end.
        DefineFunctions(True)

        'crea toolbar
        If appSplash.Visible Then appSplash.Message(My.Resources.InfoResetDefineToolbars)
        MakeAllToolbar(True)

        If appSplash.Visible Then appSplash.Message(My.Resources.InfoResetSetSpecInterface)

        ' There is no Case Else, so an unlisted variant keeps the previous name, title and icon.
        ' The title becomes name & " - " & title, for example "ALVIRIA MAP - Map Accuracy
        ' Program".
        Select Case Settings.InterfaceType
            Case InterfaceType.GeoVIS
                Settings.AppNameInterface = "ALVIRIA GeoVIS"                           'interface name
                Settings.AppTitle = "GEOgraphical Vector Interpretation System"     'interface title
                Settings.AppDescription = "GeoVIS is a vector-based editing system specifically designed for thematic interpretation. " & _
                                                "It is a user-friendly system that embeds the main tools of vector drawing and editing, including topological functions, " & _
                                                "with advanced capabilities of raster management and a direct link with VELMELIN (Land Cover Classification System)."    'interface description
                Settings.AppIcon = My.Resources.IconGeoVIS

            Case InterfaceType.MAP
                Settings.AppNameInterface = "ALVIRIA MAP" 'interface name
                Settings.AppTitle = "Map Accuracy Program" 'interface title
                Settings.AppDescription = "ALVIRIA MAP - Map Accuracy Program"  'interface description
                Settings.AppIcon = My.Resources.IconMAP

            Case InterfaceType.MadCat
                Settings.AppNameInterface = "ALVIRIA MadCat"
                Settings.AppTitle = "MApping Device - Change Analysis Tool"
                Settings.AppDescription = "MadCat (MApping Device - Change Analysis Tool) is a software mainly devoted to " & _
                                                "optimazing the production of vector polygon based maps. The software also includes a " & _
                                                "module for change assessment and analysis."
                Settings.AppIcon = My.Resources.IconMADCAT

                'theme setting
                MainForm.comboThemes.Items.Clear()
                MainForm.comboThemes.Items.Add(My.Resources.ThemeMadCatMainLayer)
                Settings.LayerMain = My.Resources.ThemeMadCatMainLayer
                MainForm.comboThemes.Items.Add(My.Resources.ThemeMadCatSamplesLayer)
                Settings.LayerSamples = My.Resources.ThemeMadCatSamplesLayer
                MainForm.comboThemes.Items.Add(My.Resources.ThemeMadCatExtraLayer)
                Settings.LayerExtra = My.Resources.ThemeMadCatExtraLayer
                'raster
                Settings.LayerSegmentatedRaster = My.Resources.ThemeMadCatSegmentatedRaster
                Settings.LayerClassifiedRaster = My.Resources.ThemeMadCatClassifiedRaster

                ' Tool windows are reset only for the MadCat and FRA variants; GeoVIS and MAP skip
                ' this call.
                WindowManagement.WindowToolsReset()

            ' FRA repeats the MadCat setup except for the interface name and icon, so changes to
            ' layers or descriptions in one case are not picked up by the other.
            Case InterfaceType.FRA
                Settings.AppNameInterface = "FRA MadCat"
                Settings.AppTitle = "MApping Device - Change Analysis Tool"
                Settings.AppDescription = "MadCat (MApping Device - Change Analysis Tool) is a software mainly devoted to " & _
                                                "optimazing the production of vector polygon based maps. The software also includes a " & _
                                                "module for change assessment and analysis."
                Settings.AppIcon = My.Resources.IconFRA

                'theme setting
                MainForm.comboThemes.Items.Clear()
                MainForm.comboThemes.Items.Add(My.Resources.ThemeMadCatMainLayer)
                Settings.LayerMain = My.Resources.ThemeMadCatMainLayer
                MainForm.comboThemes.Items.Add(My.Resources.ThemeMadCatSamplesLayer)
                Settings.LayerSamples = My.Resources.ThemeMadCatSamplesLayer
                MainForm.comboThemes.Items.Add(My.Resources.ThemeMadCatExtraLayer)
                Settings.LayerExtra = My.Resources.ThemeMadCatExtraLayer
                'raster
                Settings.LayerSegmentatedRaster = My.Resources.ThemeMadCatSegmentatedRaster
                Settings.LayerClassifiedRaster = My.Resources.ThemeMadCatClassifiedRaster

                WindowManagement.WindowToolsReset()
        End Select

        'set main form title
        MainForm.Text = Settings.AppNameInterface & " - " & Settings.AppTitle
        MainForm.Icon = Settings.AppIcon

        'set tooltip toolstrip principale
        MainForm.OpenHelp.ToolTipText = My.Resources.ToolOpenHelp
        MainForm.OpenNoteQUARIVAN.ToolTipText = My.Resources.ToolOpenNoteQUARIVAN
        MainForm.OpenNoteUser.ToolTipText = My.Resources.ToolOpenNoteUser

        MainForm.ActionMenuGroup.ToolTipText = My.Resources.ButtonGroup
        MainForm.ActionMenuList.ToolTipText = My.Resources.ButtonList
        MainForm.ActionMenuIcon.ToolTipText = My.Resources.ButtonIcon
        MainForm.ActionMenuHelp.ToolTipText = My.Resources.ButtonHelp
        ' A missing setting defaults to "Show", which leaves the help panel as it is. The code
        ' collapses the panel on "Hide" but never re-expands it.
        If LoadSetting("Interface", "ActionMenuHelp", "Show") = "Hide" Then MainForm.SplitContainer2.Panel2Collapsed = True

        MainForm.LastTools.ToolTipText = My.Resources.ToolPreviousTools
        MainForm.LastTools.Text = My.Resources.ToolPreviousTools

        ' Everything up to the matching End If runs only on a full reinitialisation.
        If ReInizializeAllVars Then
            'set ARCHIVIO variables settings
            '--------------------------------
            If appSplash.Visible Then appSplash.Message(My.Resources.InfoResetSetXeditor)
            ' Commands go to the ShArcMF control as keyword-value text strings, and each is
            ' executed on its own.
            MainForm.ShArcMF.TNLexecute("MEASURE_LINE_SHOW_RESULT NO")
            MainForm.ShArcMF.TNLexecute("ENABLE_TOOLTIP_ONZOOM YES")
            MainForm.ShArcMF.TNLexecute("ENABLE_TOOLTIP_ONTOOLS YES")

            'visualizzazione finestre informative
            '------------------------------------
            'show fadbars
            If LoadSetting("Interface", "ShowCrossBars", "Show") = "Show" Then
                MainForm.ShArcMultiViewerMain.ShowBars = True
            Else
                MainForm.ShArcMultiViewerMain.ShowBars = False
            End If
            'show tooltips in video
            If LoadSetting("Interface", "ShowTooltipsAllWindows", "Show") = "Show" Then
                MainForm.ShArcMultiViewerMain.ShowTooltip = True
            Else
                MainForm.ShArcMultiViewerMain.ShowTooltip = False
            End If
            'display tooltips from raster
            If LoadSetting("Interface", "ShowTooltipsRaster", "Show") = "Show" Then
                MainForm.ShArcMF.TNLexecute("TOOLTIP_ON_RASTER YES")
            Else
                MainForm.ShArcMF.TNLexecute("TOOLTIP_ON_RASTER NO")
            End If

            'visualizzazione e attivazione finestre VELMELIN
            '-------------------------------------------
            If LoadSetting("Interface", "VelmelinShowWinTools", "Hide") = "Show" Then
            End If
            'allow the selection of symbols in the windows tools of the VELMELIN
            If LoadSetting("Interface", "VelmelinAllowSymbEditing", "No") = "Yes" Then
            End If
        End If

        ' Runs on every call, whatever ReInizializeAllVars says, so the context menu is disabled
        ' again after each reset.
        MainForm.ShArcMF.TNLexecute("DISABLE_CONTEXTMENU")

        'create MainMenu (menustrip)
        If appSplash.Visible Then appSplash.Message(My.Resources.InfoResetBuildMenu)
        With MainForm
            ' The menu is built after the title and icon are set, so it is created under the new
            ' variant's settings.
            MenuMake(.MenuStripMain)
        End With

        'create uper toolbar (toolstrip)
        If appSplash.Visible Then appSplash.Message(My.Resources.InfoResetBuildMainToolbar)
        With MainForm
            ' The main toolstrip is rebuilt on every reset, following the toolbars made earlier by
            ' MakeAllToolbar.
            ToolstripMainMake(.ToolStripMain)
        End With

        'popolamento toolbar azioni
        If appSplash.Visible Then appSplash.Message(My.Resources.InfoResetBuildActionsTree)
        ' The actions tree is filled last, after menus and toolstrips exist.
        genOptions.CreateActionsTree(False)


    End Sub
#End Region

    ''' <summary>
    ''' Dim at module level makes these fields private to the module, and their values persist
    ''' across calls. They start as an empty collection, an empty string and False.
    ''' </summary>
    Dim ToolMenuCheckedColl As New Collection
    Dim PreviousInteractState As String = String.Empty
    Dim IsBlindRubber As Boolean = False

    ''' <summary>
    ''' These public fields are shared across the whole project for the module's lifetime, and this
    ''' method never changes them.
    ''' </summary>
    Public GoogleInterface As Boolean = False   'flag interface google
    Public GoogleAlphaDef As Integer = 220
    Public GoogleAlphaTransp As Integer = 100
    Public GoogleLimitation As Boolean = False
End Module
