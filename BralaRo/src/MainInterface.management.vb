Imports System.Environment
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.GeoVIS.FunzioniGeoVIS
Imports BralaRo.GeoVIS.MainWindow

Partial Module MainInterface

#Region "functions"

    ''' <summary>
    ''' Registers every command by identifier, caption, optional shortcut and optional kind.
    ''' Arguments are positional and the third is never supplied in this file, so a shortcut always
    ''' sits in the fourth slot and a kind in the fifth. An empty slot means the command has no
    ''' shortcut or no kind.
    ''' </summary>
    Sub DefineFunctions(ByVal FlagInitialize As Boolean)

        ' Only a True flag empties FuncsAll first. With False nothing already in the list is
        ' removed, so the earlier registrations stay in place alongside the ones made by this
        ' call.
        If FlagInitialize Then
            ' Clearing has to come before the first AddFunction call in this method. If it ran
            ' later, it would also remove registrations made earlier in the same call. The list is
            ' named by its full namespace path, but the Imports of DichiarazioniGeoVIS already
            ' bring FuncsAll into scope, so both forms refer to the same member.
            BralaRo.GeoVIS.DichiarazioniGeoVIS.FuncsAll.Clear()
        End If

        'GEOVIS
        AddFunction("DEBUGcopysupport", "UTILITY: copy support files")
        ' The DEBUG captions, here and above, are literal strings rather than My.Resources
        ' entries, so they read the same in every UI language.
        AddFunction("DEBUGrefreshUserGuide", "UTILITY: refresh User Guide")
        ' Every DEBUG-prefixed entry passes only an identifier and a caption. None of them has a
        ' shortcut or a kind, so they stay outside every kind group used further down.
        AddFunction("DEBUGrefreshMacroReference", "UTILITY: refresh Macro Reference")

        ' Nothing in this method tests a build or debug condition before these calls. The
        ' hidden-tool and project utilities are registered on every call, whichever way
        ' FlagInitialize is set.
        AddFunction("DEBUGfraHidden", "UTILITY: show FRA hidden tools")
        AddFunction("DEBUGgeneralHidden", "UTILITY: show general hidden tools")
        AddFunction("DEBUGsaveTNP", "SHARC: save TNP project")
        AddFunction("DEBUGwinthemes", "SHARC: open themes window")
        AddFunction("DEBUGlccs2DeletePassword", "VELMELIN: copy VELMELIN2 legend without password")
        AddFunction("DEBUGlccsINFO", "VELMELIN: show settings")
        AddFunction("DEBUGservizio", "Servizio")

        '50000
        AddFunction("GENEpageSetup", My.Resources.MenuFilePageSetup)
        ' Among the file commands, only GENEprint and GENEexit pass a shortcut. Page setup,
        ' printer setup, preview and history stop after the caption.
        AddFunction("GENEprinterSetup", My.Resources.MenuFilePrinterSetup)
        AddFunction("GENEprintPreview", My.Resources.MenuFilePrintPreview)
        ' The two commas after the caption skip the unsupplied third argument, so 131152 arrives
        ' in the shortcut slot. The numbers in the trailing note are text only and never reach
        ' AddFunction.
        AddFunction("GENEprint", My.Resources.MenuFilePrint, , 131152) ' 50007 -131152
        AddFunction("GENEhistory", My.Resources.MenuFileHistory)
        ' GENEexit follows the same positional pattern as GENEprint: an empty third slot, then
        ' 262259 as its shortcut and no kind.
        AddFunction("GENEexit", My.Resources.MenuFileExit, , 262259)

        ' The upper bound is inclusive and is evaluated once, before the first pass. NumMemo = 4
        ' registers five entries, LOPRpreviousProject0 through LOPRpreviousProject4, and a
        ' negative NumMemo registers none. A later change to NumMemo takes effect only on the next
        ' call.
        For memoIndex As Integer = 0 To CInt(Settings.NumMemo)
            ' No caption is passed here, so the identifier with its index is all that tells these
            ' entries apart.
            AddFunction("LOPRpreviousProject" & memoIndex)
        Next

        '50100
        AddFunction("HELPcontents", My.Resources.MenuHelpContents, , 112)
        ' HELPcontents is the only help entry with a shortcut (112). Every other HELP registration
        ' from here to the about box passes just identifier and caption.
        AddFunction("HELPstatisticalFormulas", My.Resources.MenuHelpStatisticalFormulas)

        '50110
        AddFunction("HELPQuarivanWebSite", My.Resources.MenuHelpQuarivanWebSite)
        '50120
        AddFunction("HELPAfricoverWebSite", My.Resources.MenuHelpAfricoverWebSite)
        '50130
        AddFunction("HELPGeoVisWebSite", My.Resources.MenuHelpGeoVisWebSite)
        '50140
        AddFunction("HELPBralaRoWebSite", My.Resources.MenuHelpBralaRoWebSite)
        '50150
        AddFunction("HELPcheckUpgrade", My.Resources.MenuHelpCheckUpgrade)
        '50160
        AddFunction("HELPAbout", My.Resources.MenuHelpAboutGeoVIS)
        '50170
        AddFunction("HELPsegmentation", My.Resources.MenuHelpSegmentation)
        ' HELPmacroReference is a separate identifier from DEBUGrefreshMacroReference near the
        ' top. Renaming or removing one leaves the other registered.
        AddFunction("HELPmacroReference", My.Resources.MenuHelpMacroReference)

        '50500
        AddFunction("APPLGeoVIStools", My.Resources.ManuApplicationsGeoVIS)
        ' The resource names in this group begin with Manu, not Menu. My.Resources members are
        ' generated, strongly typed properties, so these names must match the resource file
        ' exactly or the project will not compile.
        AddFunction("APPLMAPtools", My.Resources.ManuApplicationsMAP)
        AddFunction("APPLMADtools", My.Resources.ManuApplicationsMAD)
        AddFunction("APPLFRAtools", My.Resources.ManuApplicationsFRA)

        '51000
        AddFunction("GENEtoggleActionsTree", My.Resources.MenuToolsToggleActionsTree, , 117) ' 117
        ' LCCStoggleLegend and GOGLshow are the only two registrations that carry the FROMSHARC
        ' kind. The three toggle commands here take the consecutive shortcuts 117, 118 and 119.
        AddFunction("LCCStoggleLegend", My.Resources.MenuToolsToggleVelmelinLegend, , 118, "FROMSHARC") '118 
        ' FROMGEOVIS appears on this entry alone, so it forms a kind group with a single member.
        AddFunction("GENEtoggleWinThemes", My.Resources.MenuToolsShowThemesWindow, , 119, "FROMGEOVIS") '119
        '51010
        AddFunction("GENEcustomizeMainToolbar", My.Resources.MenuToolsCustomizeMainToolbar)
        ' Loading and resetting the main toolbar pass no shortcut or kind. The user-defined
        ' toolbar group below repeats the same customize, load and reset pattern.
        AddFunction("GENEloadMainToolbar", My.Resources.MenuToolsLoadMainToolbarConfiguration)
        AddFunction("GENEresetMainToolbar", My.Resources.MenuToolsResetMainToolbar)
        '51020
        AddFunction("GENEcustomizeUserDefinedToolbar", My.Resources.MenuToolsCustomizeUserDefinedToolbar)
        AddFunction("GENEloadUserDefinedToolbar", My.Resources.MenuToolsLoadUserDefinedToolbarConfiguration)
        AddFunction("GENEresetUserDefinedToolbar", My.Resources.MenuToolsResetUserDefinedToolbar)
        '51030
        AddFunction("GENEsaveQuarivanConfiguration", My.Resources.MenuToolsSaveQuarivanConfiguration)
        ' The save and load configuration entries form a pair with no shortcut. They carry only
        ' their captions.
        AddFunction("GENEloadQuarivanConfiguration", My.Resources.MenuToolsLoadQuarivanConfiguration)
        '51040
        AddFunction("MULTIunique", My.Resources.MenuWindowUniqueWindow, , , "WINDOW")
        ' The four layout commands share the WINDOW kind, while MULTIsyncronize below carries
        ' MULTISYNC instead. Kinds are plain string literals with no compile-time check, so a
        ' misspelt kind silently starts a separate group.
        AddFunction("MULTIhorizontal", My.Resources.MenuWindowTwoHorizontalWindows, , , "WINDOW")
        ' Like every WINDOW entry, this one leaves both the third and fourth slots empty, so the
        ' kind is the fifth argument and no shortcut is set.
        AddFunction("MULTIvertical", My.Resources.MenuWindowTwoVerticalWindows, , , "WINDOW")
        AddFunction("MULTIfour", My.Resources.MenuWindowFourWindows, , , "WINDOW")
        ' The caption for this entry comes from a Tool resource rather than a Menu one, unlike the
        ' window layout entries just above. The identifier keeps the spelling "syncronize" as
        ' written.
        AddFunction("MULTIsyncronize", My.Resources.ToolWindowSyncronizeMultipleWindows, , , "MULTISYNC")

        'options
        AddFunction("GENEoptions", My.Resources.MenuToolsOptions)

        'advanced
        AddFunction("GENEtoggleRaster", My.Resources.MenuToolsToggleRaster, , 131184) '131184
        ' Raster, arcs, points and polygons take 131184 through 131187 in that order. The layer
        ' toggles further down continue the run at 131188 to 131191, so inserting a toggle here
        ' should keep the sequence in mind.
        AddFunction("GENEtoggleArcs", My.Resources.MenuToolsToggleArcs, , 131185) '131185
        AddFunction("GENEtogglePoints", My.Resources.MenuToolsTogglePoints, , 131186) '131186
        AddFunction("GENEtogglePolygons", My.Resources.MenuToolsTogglePolygons, , 131187) '131187

        ' GOGLshow carries FROMSHARC, GOGLmode carries INTERACT, and find, alpha, light and heavy
        ' carry ENABLEBLE. Within one command family, each entry still picks its own kind.
        AddFunction("GOGLshow", My.Resources.MenuViewGoogleShow, , 131143, "FROMSHARC") '131143
        ' Commands that need input on the map, such as zoom rectangle, pan, measuring, adding
        ' features and shape selection, carry the INTERACT kind.
        AddFunction("GOGLmode", My.Resources.MenuViewGoogleMode, , 131144, "INTERACT") '131144
        ' GOGLfind and GOGLalpha leave two slots empty before the kind: the unsupplied third
        ' argument and the missing shortcut.
        AddFunction("GOGLfind", My.Resources.MenuEditGoogleFind, , , "ENABLEBLE")
        AddFunction("GOGLalpha", My.Resources.MenuViewGoogleAlpha, , , "ENABLEBLE")
        AddFunction("GOGLlight", My.Resources.MenuViewGoogleLight, , 131140, "ENABLEBLE") '131140
        AddFunction("GOGLheavy", My.Resources.MenuViewGoogleHeavy, , 131157, "ENABLEBLE") '131157
        ' The segment and export-view entries are the only GOGL registrations without a kind.
        AddFunction("GOGLsegment", My.Resources.ToolMadCatSegmentGoogle)
        AddFunction("GOGLexportView", My.Resources.ToolGoggleExport)

        ' The coordinate convert, translate and rotate commands share the PROJ prefix with the
        ' project commands. They pass neither shortcut nor kind.
        AddFunction("PROJcoordConv", My.Resources.MenuToolsCoordConv)
        AddFunction("PROJcoordTraslate", My.Resources.MenuToolsCoordTraslate)
        AddFunction("PROJcoordRotate", My.Resources.MenuToolsCoordRotate)

        '51100
        AddFunction("ZOOMall", My.Resources.MenuViewZoomAllExtents, , 262213) '262213 - 50005
        AddFunction("ZOOMselect", My.Resources.MenuViewZoomSelectedFeatures, , 262227) '262227
        AddFunction("ZOOMin", My.Resources.MenuViewZoomInFromCenter, , 262217) '262217
        AddFunction("ZOOMout", My.Resources.MenuViewZoomOutFromCenter, , 262223) '262223
        AddFunction("ZOOMscale", My.Resources.MenuViewZoomAtScale)
        AddFunction("ZOOMback", My.Resources.MenuViewZoomToPreviousExtents, , 262152) '262152
        AddFunction("ZOOMnext", My.Resources.MenuViewZoomToNextExtents, , 327688) '327688
        ' ZOOMrect and ZOOMpan are INTERACT entries that also carry a shortcut. ZOOMinOut, two
        ' lines down, is INTERACT with its shortcut slot empty.
        AddFunction("ZOOMrect", My.Resources.MenuViewZoomWindowOut, , 262231, "INTERACT") '50009 - 262231
        AddFunction("ZOOMpan", My.Resources.MenuViewPanViewOut, , 262216, "INTERACT") '50008 - 262216
        AddFunction("ZOOMinOut", My.Resources.MenuViewZoomInOut, , , "INTERACT")
        ' ZOOMredraw uses the small value 116, which sits in the same range as HELPcontents (112)
        ' and the toggles 117 to 119.
        AddFunction("ZOOMredraw", My.Resources.MenuViewRedrawScreen, , 116)
        '51160
        AddFunction("ZOOMraster", My.Resources.MenuViewZoomToRaster, , 65648) '65648 - 51168
        AddFunction("ZOOMarcs", My.Resources.MenuViewZoomToArcs, , 65649) '65649 - 51169
        AddFunction("ZOOMpoints", My.Resources.MenuViewZoomToPoints, , 65650) '65650 - 51170
        AddFunction("ZOOMpolygons", My.Resources.MenuViewZoomToPolygons, , 65651) '65651 - 51171

        '51130
        AddFunction("ZOOMpanN", My.Resources.MenuViewZoomPanN, , 65574) '65574 - 51194
        AddFunction("ZOOMpanE", My.Resources.MenuViewZoomPanE, , 65575) '65575 - 51195
        AddFunction("ZOOMpanS", My.Resources.MenuViewZoomPanS, , 65576) '65576 - 51196
        AddFunction("ZOOMpanW", My.Resources.MenuViewZoomPanW, , 65573) '65573 - 51197

        '51200
        AddFunction("IACTcut", My.Resources.MenuEditCut, , 131160) '51200 - 131160
        AddFunction("IACTcopy", My.Resources.MenuEditCopy, , 131139) '51201  - 131139
        AddFunction("IACTpaste", My.Resources.MenuEditPaste, , 131158) '51202  - 131158
        AddFunction("IACTdelete", My.Resources.MenuEditDelete, , 131118) '51203  - 131118

        ' IACTdigitStop is the one edit entry that combines a shortcut, 196676, with INTERACT. The
        ' values written in its trailing note are ignored by the call.
        AddFunction("IACTdigitStop", My.Resources.MenuEditDefaultStatus, , 196676, "INTERACT") '51204 - 5676

        ' Undo and redo take 131162 and 131159 as their fourth arguments. Neither has a kind.
        AddFunction("GENEundo", My.Resources.MenuEditUndo, , 131162) '51209 - 131162
        AddFunction("GENEredo", My.Resources.MenuEditRedo, , 131159) '51210 - 131159

        ' The table and change-highlighting commands pass only identifier and caption. The GENE
        ' prefix is shared with unrelated general commands.
        AddFunction("GENEshowTable", My.Resources.ToolTableShow)
        AddFunction("GENEemptyTable", My.Resources.ToolTableEmpty)
        AddFunction("GENEreclassTable", My.Resources.ToolTableReclass)
        AddFunction("GENEhighlightChanges", My.Resources.ToolHighlightChanges)
        AddFunction("GENEhideChanges", My.Resources.ToolHideChanges)

        ' The three measuring tools and identify all take INTERACT without a shortcut. IACTfind,
        ' just after them, has neither.
        AddFunction("MEASdist", My.Resources.ToolMeasureLinearDistance, , , "INTERACT")
        AddFunction("MEASrect", My.Resources.ToolMeasureRectangleArea, , , "INTERACT")
        AddFunction("MEASpoly", My.Resources.ToolMeasurePolygonArea, , , "INTERACT")
        AddFunction("IACTidentify", My.Resources.ToolIdentifyFeatures, , , "INTERACT")
        AddFunction("IACTfind", My.Resources.ToolFindFeaturesByValue)

        '51300
        AddFunction("PROJnew", My.Resources.MenuFileNewProject)
        ' Open and Save pass shortcut values like the other commands. The note that follows
        ' records a key combination alongside the number.
        AddFunction("PROJopen", My.Resources.MenuFileOpenProject, , 131151) ' alt+o!!! - 131151
        AddFunction("PROJsave", My.Resources.MenuFileSaveProject, , 131155) ' alt+s!!! - 131155
        AddFunction("PROJsaveas", My.Resources.MenuFileSaveAsProject)
        ' PROJthmactivate is a different identifier from PROJthmctivate in the layers group. Each
        ' has its own caption, and only the latter passes a shortcut.
        AddFunction("PROJthmactivate", My.Resources.ToolActivateLayer)
        AddFunction("PROJthmnew", My.Resources.ToolNewLayer)
        AddFunction("PROJthmadd", My.Resources.ToolAddExistingLayer)
        AddFunction("PROJthmdel", My.Resources.ToolDeleteLayer)
        AddFunction("PROJgeneralInformation", My.Resources.MenuToolsGeneralInformation)
        AddFunction("PROJhistory", My.Resources.MenuToolsProjectHistory)
        AddFunction("PROJprojectOptions", My.Resources.MenuToolsProjectOptions)
        AddFunction("PROJdefaultColors", My.Resources.MenuToolsDefaultColors)
        AddFunction("PROJdrawingAndEditingOptions", My.Resources.MenuToolsDrawingAndEditingOptions)
        AddFunction("PROJmagicWandOptions", My.Resources.MenuToolsMagicWandOptions)
        ' PROJvisualizationAdvanced is the only project-settings entry with a shortcut, 123. The
        ' other settings dialogs around it pass the caption only.
        AddFunction("PROJvisualizationAdvanced", My.Resources.MenuToolsVisualizationAdvanced, , 123) ' 123)

        '51400
        AddFunction("SELECTIONnone", My.Resources.MenuEditSelectNone, , 196686)
        AddFunction("SELECTIONinvert", My.Resources.MenuEditInvertSelection, , 196681)

        'PNT
        AddFunction("PNTSselect", My.Resources.MenuEditSelectPoints, , 196688, "INTERACT")
        AddFunction("PNTSselectAll", My.Resources.MenuEditSelectAll)
        ' The same caption resource serves several identifiers. This one, SELECTIONinvert,
        ' ARCSselectInv and POLSselectInv all show MenuEditInvertSelection. The identifier tells
        ' them apart, so a caption cannot be used to look a command up.
        AddFunction("PNTSselectInv", My.Resources.MenuEditInvertSelection)
        AddFunction("PNTSselectNone", My.Resources.MenuEditSelectNone)
        'ARC
        AddFunction("ARCSselect", My.Resources.MenuEditSelectArcs, , 196673, "INTERACT")
        AddFunction("ARCSselectAll", My.Resources.MenuEditSelectAll)
        AddFunction("ARCSselectInv", My.Resources.MenuEditInvertSelection)
        AddFunction("ARCSselectNone", My.Resources.MenuEditSelectNone)
        'POLS
        AddFunction("POLSselect", My.Resources.MenuEditSelectPolygonsByRect, , 196695, "INTERACT")
        AddFunction("POLSselectBYPOL", My.Resources.MenuEditSelectPolygonsByPol, , , "INTERACT")
        AddFunction("POLSselectBYRUBBER", My.Resources.MenuEditSelectPolygonsByRubber, , 196690, "INTERACT")
        AddFunction("POLSselectBYBLINDRUBBER", My.Resources.MenuEditSelectPolygonsByBlindRubber, , 196674, "INTERACT")
        ' POLSselectSLICING is the only polygon selection mode in this block registered without
        ' INTERACT.
        AddFunction("POLSselectSLICING", My.Resources.MenuEditSelectPolygonsSlicing)
        ' The select-all, invert and none commands exist once per layer type. They repeat the
        ' shared Edit captions, so only the identifier prefix separates them.
        AddFunction("POLSselectAll", My.Resources.MenuEditSelectAll)
        AddFunction("POLSselectInv", My.Resources.MenuEditInvertSelection)
        AddFunction("POLSselectNone", My.Resources.MenuEditSelectNone)

        '51500
        AddFunction("PNTSadd", My.Resources.MenuToolsAddPoints, , 262222, "INTERACT")
        ' The CopyTo and MoveTo captions are shared by the point, arc and polygon layers. Only the
        ' PNTS, ARCS or POLS prefix of the identifier picks the layer.
        AddFunction("PNTScopyTo", My.Resources.ToolCopyTo)
        AddFunction("PNTSmoveTo", My.Resources.ToolMoveTo)
        AddFunction("PNTSsymbology", My.Resources.ToolLegendCustomizePointsSymbology)
        AddFunction("ARCSadd", My.Resources.MenuToolsAddArcs, , 262209, "INTERACT")
        AddFunction("ARCScopyTo", My.Resources.ToolCopyTo)
        AddFunction("ARCSmoveTo", My.Resources.ToolMoveTo)
        AddFunction("ARCSsymbology", My.Resources.ToolLegendCustomizeArcsSymbology)
        AddFunction("POLSadd", My.Resources.MenuToolsAddPolygons, , 262224, "INTERACT")
        AddFunction("POLSwand", My.Resources.MenuToolsMagicWand, , 262221, "INTERACT")
        ' The vertex, split, merge and delete tools are INTERACT without shortcuts. The bulk
        ' operations starting at POLSdelAll take no kind at all.
        AddFunction("POLSaddVertex", My.Resources.ToolPOLSaddVertex, , , "INTERACT")
        AddFunction("POLSdelVertex", My.Resources.ToolPOLSdelVertex, , , "INTERACT")
        AddFunction("POLSsplit", My.Resources.ToolPOLSsplit, , , "INTERACT")
        AddFunction("POLSmerge", My.Resources.ToolPOLSmerge, , , "INTERACT")
        AddFunction("POLSdel", My.Resources.ToolPOLSdel, , , "INTERACT")

        ' Deleting all polygons, deleting small ones, coding by polygons and the topology fix act
        ' without map input, so they carry only a caption.
        AddFunction("POLSdelAll", My.Resources.ToolPOLSdelAll)
        AddFunction("POLSdelSmall", My.Resources.ToolPOLSdelSmall)
        AddFunction("POLScodeByPols", My.Resources.ToolCodePolsByPols)
        AddFunction("POLStopologyFix", My.Resources.ToolTopologyFix)

        AddFunction("POLScopyTo", My.Resources.ToolCopyTo)
        AddFunction("POLSmoveTo", My.Resources.ToolMoveTo)
        AddFunction("POLSsymbology", My.Resources.ToolLegendCustomizePolygonsSymbology)
        ' Ground control points and links follow the same add pattern as points and polygons: a
        ' shortcut plus INTERACT.
        AddFunction("GCPSadd", My.Resources.MenuToolsAddGcps, , 262215, "INTERACT")
        AddFunction("LINKadd", My.Resources.MenuToolsAddLinks, , 262220, "INTERACT")

        ' Macro commands carry the ENABLEBLE kind like the Google view entries, and the kind is
        ' spelt the same way in every group that uses it.
        AddFunction("MACROmanager", My.Resources.MenuToolsMacroManager, , 262221, "ENABLEBLE")
        AddFunction("MACROstart", My.Resources.MenuToolsMacroStartStorage, , , "ENABLEBLE")
        AddFunction("MACROstop", My.Resources.MenuToolsMacroStopStorage, , , "ENABLEBLE")

        'layers
        AddFunction("GENEtoggleMainLayer", My.Resources.MenuToolsToggleMainLayer, , 131188) '131188
        AddFunction("GENEtoggleExtraLayer", My.Resources.MenuToolsToggleExtraLayer, , 131189) '131189
        AddFunction("GENEtoggleFieldSamples", My.Resources.MenuToolsToggleFieldSamples, , 131190) '131190
        AddFunction("PROJthmctivate", My.Resources.MenuToolsToggleActiveLayer, , 131191) '131191
        ' Activation and the show and hide pairs for the main layer, the extra layer and the
        ' sample fields each use a caption of their own. None of them has a shortcut.
        AddFunction("PROJmainActivate", My.Resources.MenuToolsActivateMainLayer)
        AddFunction("PROJextraActivate", My.Resources.MenuToolsActivateExtraLayer)
        AddFunction("PROJmainShow", My.Resources.ToolProjMainShow)
        AddFunction("PROJmainHide", My.Resources.ToolProjMainHide)
        AddFunction("PROJextraShow", My.Resources.ToolProjExtraShow)
        AddFunction("PROJextraHide", My.Resources.ToolProjExtraHide)
        AddFunction("PROJsamplefieldsShow", My.Resources.ToolProjSamplefieldsShow)
        AddFunction("PROJsamplefieldsHide", My.Resources.ToolProjSamplefieldsHide)

        '51600
        AddFunction("IMPORTopenRaster", My.Resources.ToolImportingRaster)
        AddFunction("IMPORTopenRGB", My.Resources.ToolImportingRasterByBands)
        AddFunction("IMPORTopenRDE", My.Resources.ToolImportingRaDExTheme)
        AddFunction("IMPORTopenAddRaster", My.Resources.ToolImportingAdditionalRaster)
        AddFunction("IMPORTopenArc", My.Resources.ToolImportingArcs)
        AddFunction("IMPORTopenPts", My.Resources.ToolImportingPoints)
        AddFunction("IMPORTopenPol", My.Resources.ToolImportingPolygons)
        '51620
        AddFunction("LCCSstyleCREATE", My.Resources.ToolLegendCreateUserDefinedLegend)
        '51622
        AddFunction("LCCSstyleOPEN", My.Resources.ToolLegendOpenVELMELINStyleLegend)
        AddFunction("LCCSstyleEDIT", My.Resources.ToolLegendEditVELMELINStyleLegend)
        AddFunction("LCCSstyleCLOSE", My.Resources.ToolLegendCloseVELMELINStyleLegend)
        '51626
        AddFunction("LCCSchangeSettings", My.Resources.ToolVelmelinChangePolygonsSettings)
        AddFunction("LCCSuseVelmelinCoding", My.Resources.ToolVelmelinUseVelmelinCoding)
        AddFunction("LCCSenableSetting1", My.Resources.ToolLegendLCCSsetting1)
        AddFunction("LCCSenableSetting2", My.Resources.ToolLegendLCCSsetting2)
        AddFunction("LCCSenableSetting3", My.Resources.ToolLegendLCCSsetting3)
        AddFunction("LCCSenableSetting4", My.Resources.ToolLegendLCCSsetting4)
        AddFunction("LCCSshowChanges", My.Resources.ToolLegendSetLCCSchangeSymbology)
        AddFunction("LCCStoggleVELMELIN3editing", My.Resources.ToolLegendToggleVELMELIN3legendEditing)
        '51650
        AddFunction("LCCSbackupVelmelinSHO", My.Resources.MenuToolsBackupVelmelinSHO)
        AddFunction("LCCSrestoreVelmelinSHO", My.Resources.MenuToolsRestoreVelmelinSHO)
        '51655
        AddFunction("LCCSeditMods", My.Resources.MenuToolEditVelmelinClassMods, , 131149, "INTERACT") '51655 - 131149
        'report
        AddFunction("GENEsaveXLS", My.Resources.ToolExportXLS)
        AddFunction("GENEsaveCSV", My.Resources.ToolExportCSV)
        AddFunction("LCCSshowReportFRA", My.Resources.ToolVelmelinShowReportFRA)
        AddFunction("LCCSshowReportShort", My.Resources.ToolVelmelinShowReportShort)
        AddFunction("LCCSshowReportLong", My.Resources.ToolVelmelinShowReportLong)
        '51700
        AddFunction("MADCATloadRaster", My.Resources.ToolMadCatLoadRaster)
        AddFunction("MADCATloadRDE", My.Resources.ToolMadCatLoadRDE)
        AddFunction("MADCATrasterManager", My.Resources.ToolMadCatRasterManager)
        AddFunction("RTLSstretchRaster", My.Resources.ToolMadCatRasterStretch)
        AddFunction("RTLSfilterRaster", My.Resources.ToolMadCatRasterVirtualFilter)

        AddFunction("RTL_8_24", My.Resources.ToolMadCatRaster8to24)
        AddFunction("RTLS_24_8", My.Resources.ToolMadCatRaster24to8)
        AddFunction("RTLS_8_1", My.Resources.ToolMadCatRaster8to1)

        AddFunction("RTLSclip", My.Resources.ToolMadCatRasterClip)
        AddFunction("RTLSedge", My.Resources.ToolMadCatRasterEdge)
        AddFunction("RTLSthin", My.Resources.ToolMadCatRasterThin)
        'MADCAT            
        AddFunction("MCMLload", My.Resources.ToolMadCatSegmentationLoad)
        ' The segmentation layer has the widest set of commands. The MCSL training group further
        ' down has no VELMELIN or additional symbology, no change highlighting, no fill types and
        ' no ROI or CUR entries.
        AddFunction("MCMLdefineTable", My.Resources.ToolMadCatSegmentationDefineTable)
        AddFunction("MCMLshowTable", My.Resources.ToolMadCatSegmentationShowTable)
        AddFunction("MCMLqueryTable", My.Resources.ToolMadCatSegmentationQueryTable)
        AddFunction("MCMLsave", My.Resources.ToolMadCatSegmentationSave)
        AddFunction("MCMLeditPOLS", My.Resources.ToolMadCatEditPolygons)
        AddFunction("MCMLsymbology", My.Resources.ToolMadCatSegmentationSymbology)
        AddFunction("MCMLsymbStrokedDefault", My.Resources.ToolMadCatStrokedSymbology)
        AddFunction("MCMLsymbFilledUnique", My.Resources.ToolMadCatUniqueSymbology)
        AddFunction("MCMLsymbFilledRamp", My.Resources.ToolMadCatRampSymbology)
        AddFunction("MCMLsymbVELMELIN", My.Resources.ToolMadCatVelmelinSymbology)
        AddFunction("MCMLsymbAdditional", My.Resources.ToolMadCatSegmentationAdditionalSymbology)
        ' This entry reuses the caption of MCMLsymbology, so both commands read the same in a
        ' menu.
        AddFunction("MCMLsymbPresets", My.Resources.ToolMadCatSegmentationSymbology)
        ' These two captions are shared with GENEhighlightChanges and GENEhideChanges.
        AddFunction("MCMLhighlightChanges", My.Resources.ToolHighlightChanges)
        AddFunction("MCMLhideChanges", My.Resources.ToolHideChanges)
        ' The three fill styles share the FILLTYPE kind.
        AddFunction("MCMLfillSolidNormOutline", My.Resources.MenuToolsSetSolidFilledSymbology, , , "FILLTYPE")
        AddFunction("MCMLcoloredOutline", My.Resources.MenuToolsSetOutlinedSymbology, , , "FILLTYPE")
        AddFunction("MCMLfillTraspNormOutline", My.Resources.MenuToolsSetTrasparentFilledSymbology, , , "FILLTYPE")
        ' Every ROI and CUR command here has the ENABLEBLE kind except MCMLbackupSel and
        ' MCMLbackupCur, which are registered without one.
        AddFunction("MCMLresetSel", My.Resources.ToolMadCatROIelimate, , , "ENABLEBLE")
        AddFunction("MCMLrestoreSel", My.Resources.ToolMadCatROIload, , , "ENABLEBLE")
        AddFunction("MCMLbackupSel", My.Resources.ToolMadCatROIsave)
        AddFunction("MCMLshowSel", My.Resources.ToolMadCatROIshow, , , "ENABLEBLE")
        AddFunction("MCMLresetCur", My.Resources.ToolMadCatCURelimate, , , "ENABLEBLE")
        AddFunction("MCMLrestoreCur", My.Resources.ToolMadCatCURload, , , "ENABLEBLE")
        AddFunction("MCMLfirstCur", My.Resources.ToolMadCatCURfirst, , , "ENABLEBLE")
        ' MCMLnextCur and MCMLpreviousCur are the only CUR commands with shortcuts, 262222 and
        ' 262224. The rest of the CUR group leaves the fourth slot empty.
        AddFunction("MCMLnextCur", My.Resources.ToolMadCatCURnext, , 262222, "ENABLEBLE") '262222
        AddFunction("MCMLpreviousCur", My.Resources.ToolMadCatCURprevious, , 262224, "ENABLEBLE") '262224     
        AddFunction("MCMLlastCur", My.Resources.ToolMadCatCURlast, , , "ENABLEBLE")
        AddFunction("MCMLdelitemCur", My.Resources.ToolMadCatCURdelitem, , , "ENABLEBLE")
        AddFunction("MCMLbackupCur", My.Resources.ToolMadCatCURsave)
        AddFunction("MCMLshowCur", My.Resources.ToolMadCatCURshow, , , "ENABLEBLE")
        ' MCMLaddTrainingArea closes the segmentation group without a kind, like the two backup
        ' entries.
        AddFunction("MCMLaddTrainingArea", My.Resources.ToolMadCatAddTrainingArea)
        'MADCAT TRAINING POLYS
        AddFunction("MCSLload", My.Resources.ToolMadCatSamplesLoad)
        ' The MCSL table, query and save commands mirror the MCML ones one for one, each with its
        ' own Samples caption.
        AddFunction("MCSLdefineTable", My.Resources.ToolMadCatSamplesDefineTable)
        AddFunction("MCSLshowTable", My.Resources.ToolMadCatSamplesShowTable)
        AddFunction("MCSLqueryTable", My.Resources.ToolMadCatSamplesQueryTable)
        AddFunction("MCSLsave", My.Resources.ToolMadCatSamplesSave)
        ' The MCML, MCSL and MCEL groups each register their own editing command under the same
        ' ToolMadCatEditPolygons caption, so the prefix decides which layer is edited.
        AddFunction("MCSLeditPOLS", My.Resources.ToolMadCatEditPolygons)
        AddFunction("MCSLsymbology", My.Resources.ToolMadCatSamplesSymbology)
        AddFunction("MCSLsymbStrokedDefault", My.Resources.ToolMadCatStrokedSymbology)
        AddFunction("MCSLsymbFilledUnique", My.Resources.ToolMadCatUniqueSymbology)
        AddFunction("MCSLsymbFilledRamp", My.Resources.ToolMadCatRampSymbology)
        ' This entry reuses the caption of MCSLsymbology.
        AddFunction("MCSLsymbPresets", My.Resources.ToolMadCatSamplesSymbology)
        'EXTRA LAYER
        AddFunction("MCELload", My.Resources.ToolMadCatExtraLayerLoad)
        AddFunction("MCELdefineTable", My.Resources.ToolMadCatExtraLayerDefineTable)
        AddFunction("MCELshowTable", My.Resources.ToolMadCatExtraLayerShowTable)
        AddFunction("MCELqueryTable", My.Resources.ToolMadCatExtraLayerQueryTable)
        AddFunction("MCELsave", My.Resources.ToolMadCatExtraLayerSave)
        ' MCELsavePTS has no counterpart in the MCML or MCSL groups. Only the extra layer
        ' registers a save-dots command.
        AddFunction("MCELsavePTS", My.Resources.ToolMadCatExtraLayerSaveDots)
        AddFunction("MCELeditPOLS", My.Resources.ToolMadCatEditPolygons)
        AddFunction("MCELsymbology", My.Resources.ToolMadCatExtraLayerSymbology)
        AddFunction("MCELsymbStrokedDefault", My.Resources.ToolMadCatStrokedSymbology)
        AddFunction("MCELsymbFilledUnique", My.Resources.ToolMadCatUniqueSymbology)
        AddFunction("MCELsymbFilledRamp", My.Resources.ToolMadCatRampSymbology)
        ' This entry reuses the caption of MCELsymbology.
        AddFunction("MCELsymbPresets", My.Resources.ToolMadCatExtraLayerSymbology)
        'REFERENCE LAYER
        AddFunction("MCRLreferenceManager", My.Resources.ToolMadCatReferenceManager)
        ' The reference-layer commands add, reorder, style and delete layers. All six pass only
        ' identifier and caption.
        AddFunction("MCRLaddLayer", My.Resources.ToolMadCatReferenceAdd)
        AddFunction("MCRLmoveUp", My.Resources.ToolMadCatReferenceMoveUp)
        AddFunction("MCRLmoveDown", My.Resources.ToolMadCatReferenceMoveDown)
        AddFunction("MCRLsymbology", My.Resources.ToolMadCatReferenceSymbology)
        AddFunction("MCRLdelLayer", My.Resources.ToolMadCatReferenceDel)

        'rearranging order in the combineview
        AddFunction("RTLScombineViewSINGLE", My.Resources.ToolMadCatCombineViewSINGLE)
        ' The five combine-view position commands (single, left, right, lower, upper) each have
        ' their own caption resource.
        AddFunction("RTLScombineViewLEFT", My.Resources.ToolMadCatCombineViewLEFT)
        AddFunction("RTLScombineViewRIGHT", My.Resources.ToolMadCatCombineViewRIGHT)
        AddFunction("RTLScombineViewLOWER", My.Resources.ToolMadCatCombineViewLOWER)
        AddFunction("RTLScombineViewUPPER", My.Resources.ToolMadCatCombineViewUPPER)
        ' The numbered combine-view commands have one caption resource each, unlike the shared
        ' copy and move captions above.
        AddFunction("RTLScombineView0", My.Resources.ToolMadCatCombineView0)
        AddFunction("RTLScombineView1", My.Resources.ToolMadCatCombineView1)
        AddFunction("RTLScombineView2", My.Resources.ToolMadCatCombineView2)
        AddFunction("RTLScombineView3", My.Resources.ToolMadCatCombineView3)

        AddFunction("RTLSrasterCapture", My.Resources.ToolMadCatRasterCapture)
        ' The capture, calculate, average and segment-to-raster commands take no shortcut or kind.
        AddFunction("RTLSrasterCalculate", My.Resources.ToolMadCatRasterCalculate)
        AddFunction("RTLSpolygonAverage", My.Resources.ToolMadCatRasterAverage)
        AddFunction("RTLSsegmentToRaster", My.Resources.ToolMadCatSegmentToRaster)

        AddFunction("RTLSrasterClassify", My.Resources.ToolMadCatRasterClassify)

        '51650
        AddFunction("RTLSrasterToPolygons", My.Resources.ToolMadCatConvertRasterToPolygons)
        ' The trailing numbers beside the classification and cluster entries are notes only.
        ' AddFunction receives just the identifier and caption.
        AddFunction("RTLSpolygonsClassByPixel", My.Resources.ToolMadCatPolygonsClassByPixel) '51650
        AddFunction("RTLSpolygonsClassByObject", My.Resources.ToolMadCatPolygonsClassByObject) '51675
        AddFunction("RTLSpolygonsCluster", My.Resources.ToolMadCatpolygonsCluster) '51670
        '51670        
        AddFunction("POLSdissolve", My.Resources.ToolMadCatpolygonsDissolve)
        '51700
        AddFunction("RTLSchangeDetection", My.Resources.ToolMadCatChangeDetection)
        AddFunction("RTLSpatternRecognition", My.Resources.ToolMadCatPatternRecognition)
        ' Change detection, pattern recognition and cross correlation form one block of
        ' caption-only registrations.
        AddFunction("RTLScrossCorrelation", My.Resources.ToolMadCatCrossCorrelation)
        '51710
        AddFunction("RTLSdotGrid", My.Resources.ToolMadCatDotGrid)
        ' The four dot-grid commands share the RTLSdot prefix. None carries a kind, so no kind
        ' group collects them.
        AddFunction("RTLSdotDelAll", My.Resources.ToolMadCatDotDelAll)
        AddFunction("RTLSdotToggle", My.Resources.ToolMadCatDotToggle)
        AddFunction("RTLSdot2seg", My.Resources.ToolMadCatDot2Seg)
        '51715
        AddFunction("RTLSsmartLabeling", My.Resources.ToolMadCatSmartLabeling)
        '51716
        AddFunction("RTLScodeByTemplate", My.Resources.ToolMadCatCodeByTemplate)
        ' Coding by template and by sub-sample are two separate identifiers with separate
        ' captions.
        AddFunction("RTLScodeBySubSample", My.Resources.ToolMadCatCodeBySubSample)

        '51800
        AddFunction("FRAWnewProject", My.Resources.ToolFRAnewProject)
        ' From here to the end of the method, every FRAW registration passes only identifier and
        ' caption, with no shortcut and no kind.
        AddFunction("FRAWnewProjectByFolder", My.Resources.ToolFRAnewProjectByFolder)
        '51805
        AddFunction("FRAWstandardizeStructureLC", My.Resources.ToolFRAstandardizeStructureLC)
        AddFunction("FRAWstandardizeStructureLU", My.Resources.ToolFRAstandardizeStructureLU)
        '51810
        AddFunction("FRAWopenLandCoverLegend", My.Resources.ToolFRAopenLandCoverLegend)
        AddFunction("FRAWopenLandCoverAfricaLegend", My.Resources.ToolFRAopenLandCoverAfricaLegend)
        AddFunction("FRAWopenLandUseSimpleLegend", My.Resources.ToolFRAopenLandUseSimpleLegend)
        AddFunction("FRAWopenLandUseFullLegend", My.Resources.ToolFRAopenLandUseFullLegend)
        AddFunction("FRAWresetVelmelinLegend", My.Resources.ToolFRAresetVelmelinLegend)
        '51815
        AddFunction("FRAWshowChanges", My.Resources.ToolFRAshowChanges)
        AddFunction("FRAWhideChanges", My.Resources.ToolFRAhideChanges)
        '51820
        AddFunction("FRAWshowTreeCoverChanges", My.Resources.ToolFRAshowChangesTreeCover)
        AddFunction("FRAWshowTreeCoverLost", My.Resources.ToolFRAshowLostTreeCover)
        AddFunction("FRAWshowTreeCoverNew", My.Resources.ToolFRAshowNewTreeCover)
        '51830
        AddFunction("FRAWshowForestLandUseChanges", My.Resources.ToolFRAshowChangesForestLandUse)
        AddFunction("FRAWshowForestLandUseLost", My.Resources.ToolFRAshowLostForestLandUse)
        AddFunction("FRAWshowForestLandUseNew", My.Resources.ToolFRAshowNewForestLandUse)

        ' The land-cover to land-use conversion is the last registration. Any command added after
        ' this line is still registered within the same call, after the optional clear.
        AddFunction("FRAWcover2use", My.Resources.ToolFRALandCoverToLandUse)

    End Sub
#End Region

End Module
