' Builds the MadCat toolbars of the main interface, with one routine per toolbar and every routine
' following the same steps. A routine creates a ToolbarClass from a display name and an icon taken
' from the project resources. It then appends string tool identifiers and separators in sequence,
' and finally stores the toolbar in the shared ToolbarAll collection under its upper-cased name.
' Tools are referred to only by identifier strings, so one identifier can appear on several
' toolbars, as the dot-grid tools do. None of these routines runs by itself, so each must be
' called for its toolbar to be placed in ToolbarAll.
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS

Partial Module MainInterface

#Region "Definizioni Toolbar generali"

    ''' <summary>
    ''' Region-of-interest toolbar in two groups split by one separator: nine identifiers ending in
    ''' Cur, then four ending in Sel, which share the restore, reset, backup and show verbs.
    ''' </summary>
    Sub DefineToolbar_MadCatRegionOfInterest()
        Dim LclTool As Object
        Dim LclToolbarName As Object = "MadCatRegionOfInterest"
        ' LclTool is declared As Object, so AddTool and AddSeparator are bound late and a wrong
        ' method name fails only when the routine runs; the identifier strings are not checked
        ' here either.
        LclTool = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(LclToolbarName, My.Resources.ActionMadCatRegionOfInterest)
        LclTool.AddTool("MCMLrestoreCur")
        LclTool.AddTool("MCMLresetCur")
        LclTool.AddTool("MCMLbackupCur")
        LclTool.AddTool("MCMLfirstCur")
        LclTool.AddTool("MCMLnextCur")
        LclTool.AddTool("MCMLpreviousCur")
        LclTool.AddTool("MCMLlastCur")
        LclTool.AddTool("MCMLdelitemCur")
        LclTool.AddTool("MCMLshowCur")
        LclTool.AddSeparator()
        LclTool.AddTool("MCMLrestoreSel")
        LclTool.AddTool("MCMLresetSel")
        LclTool.AddTool("MCMLbackupSel")
        LclTool.AddTool("MCMLshowSel")
        ' The key is the name upper-cased, so "MadCatRegionOfInterest" is stored as
        ' "MADCATREGIONOFINTEREST"; running this routine a second time would offer ToolbarAll a
        ' second item under that same key.
        ToolbarAll.Add(LclTool, UCase(LclToolbarName))
    End Sub

    ''' <summary>
    ''' Samples toolbar with define, show and query table tools, then presets, then polygon editing,
    ''' in three groups; its identifiers match the extra-layer toolbar's with MCSL in place of MCEL.
    ''' </summary>
    Sub DefineToolbar_MadCatSamplesManagement()
        Dim LclTool As Object
        Dim LclToolbarName As Object = "MadCatSamplesManagement"
        LclTool = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(LclToolbarName, My.Resources.ActionMadCatTrainingAreas)
        LclTool.AddTool("MCSLdefineTable")
        LclTool.AddTool("MCSLshowTable")
        LclTool.AddTool("MCSLqueryTable")
        LclTool.AddSeparator()
        LclTool.AddTool("MCSLsymbPresets")
        LclTool.AddSeparator()
        LclTool.AddTool("MCSLeditPOLS")
        ToolbarAll.Add(LclTool, UCase(LclToolbarName))
    End Sub

    ''' <summary>
    ''' Segmentation toolbar in four groups: GOGL and RTLS segmentation and classification tools,
    ''' the MCML table tools, MCML symbology and change highlighting, and MCML polygon editing plus
    ''' adding a training area.
    ''' </summary>
    Sub DefineToolbar_MadCatSegmentation()
        Dim LclTool As Object
        Dim LclToolbarName As Object = "MadCatSegmentation"
        LclTool = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(LclToolbarName, My.Resources.ActionMadCatSegmentation)
        LclTool.AddTool("GOGLsegment")
        LclTool.AddTool("RTLSsegmentToRaster")
        LclTool.AddTool("RTLSrasterClassify")
        LclTool.AddSeparator()
        ' Same define, show and query pattern as the MCSL and MCEL toolbars, here for the MCML
        ' identifiers.
        LclTool.AddTool("MCMLdefineTable")
        LclTool.AddTool("MCMLshowTable")
        LclTool.AddTool("MCMLqueryTable")
        LclTool.AddSeparator()
        LclTool.AddTool("MCMLsymbPresets")
        LclTool.AddTool("MCMLhighlightChanges")
        LclTool.AddTool("MCMLhideChanges")
        LclTool.AddSeparator()
        LclTool.AddTool("MCMLeditPOLS")
        LclTool.AddTool("MCMLaddTrainingArea")
        ToolbarAll.Add(LclTool, UCase(LclToolbarName))
    End Sub

    ''' <summary>
    ''' Three RTLS polygon tools, by pixel, by object and cluster, with no separators.
    ''' </summary>
    Sub DefineToolbar_MadCatPolygonsClassification()
        Dim LclTool As Object
        Dim LclToolbarName As Object = "MadCatPolygonsClassification"
        LclTool = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(LclToolbarName, My.Resources.ActionMadCatAutomaticClustering)
        LclTool.AddTool("RTLSpolygonsClassByPixel")
        LclTool.AddTool("RTLSpolygonsClassByObject")
        LclTool.AddTool("RTLSpolygonsCluster")
        ToolbarAll.Add(LclTool, UCase(LclToolbarName))
    End Sub

    ''' <summary>
    ''' Three RTLS tools in one group with no separators.
    ''' </summary>
    Sub DefineToolbar_MadCatChangeDetection()
        Dim LclTool As Object
        Dim LclToolbarName As Object = "MadCatChangeDetection"
        LclTool = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(LclToolbarName, My.Resources.ActionMadCatChangeDetection)
        LclTool.AddTool("RTLSchangeDetection")
        LclTool.AddTool("RTLSpatternRecognition")
        LclTool.AddTool("RTLScrossCorrelation")
        ToolbarAll.Add(LclTool, UCase(LclToolbarName))
    End Sub

    ''' <summary>
    ''' Largest toolbar, fifteen identifiers in four groups: smart labeling, template and sub-sample
    ''' coding, the four dot tools, and the legend and settings tools.
    ''' </summary>
    Sub DefineToolbar_MadCatExtendedCodingTools()
        Dim LclTool As Object
        Dim LclToolbarName As Object = "MadCatExtendedCodingTools"
        LclTool = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(LclToolbarName, My.Resources.ActionMadCatExtendedCodingTools)
        LclTool.AddTool("RTLSsmartLabeling")
        LclTool.AddSeparator()
        LclTool.AddTool("LCCSeditMods")
        LclTool.AddTool("RTLScodeByTemplate")
        LclTool.AddTool("RTLScodeBySubSample")
        LclTool.AddSeparator()
        ' These four dot identifiers, with LCCSchangeSettings and the four enable-setting
        ' identifiers, also appear on the MadCatDotGrid toolbar.
        LclTool.AddTool("RTLSdotGrid")
        LclTool.AddTool("RTLSdotDelAll")
        LclTool.AddTool("RTLSdotToggle")
        LclTool.AddTool("RTLSdot2seg")
        LclTool.AddSeparator()
        LclTool.AddTool("LCCStoggleLegend")
        LclTool.AddTool("LCCSchangeSettings")
        LclTool.AddTool("LCCSuseVelmelinCoding")
        LclTool.AddTool("LCCSenableSetting1")
        LclTool.AddTool("LCCSenableSetting2")
        LclTool.AddTool("LCCSenableSetting3")
        LclTool.AddTool("LCCSenableSetting4")
        ToolbarAll.Add(LclTool, UCase(LclToolbarName))
    End Sub

    ''' <summary>
    ''' Nine identifiers in two groups: the four dot tools, then the settings tools.
    ''' </summary>
    Sub DefineToolbar_MadCatDotGrid()
        Dim LclTool As Object
        Dim LclToolbarName As Object = "MadCatDotGrid"
        LclTool = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(LclToolbarName, My.Resources.ActionMadCatDotGrid)
        ' This toolbar uses the same tool names as MadCatExtendedCodingTools, minus
        ' LCCStoggleLegend and LCCSuseVelmelinCoding.
        LclTool.AddTool("RTLSdotGrid")
        LclTool.AddTool("RTLSdotDelAll")
        LclTool.AddTool("RTLSdotToggle")
        LclTool.AddTool("RTLSdot2seg")
        LclTool.AddSeparator()
        LclTool.AddTool("LCCSchangeSettings")
        LclTool.AddTool("LCCSenableSetting1")
        LclTool.AddTool("LCCSenableSetting2")
        LclTool.AddTool("LCCSenableSetting3")
        LclTool.AddTool("LCCSenableSetting4")
        ToolbarAll.Add(LclTool, UCase(LclToolbarName))
    End Sub

    ''' <summary>
    ''' Extra-layer toolbar with the same three-group layout as the samples toolbar, using MCEL
    ''' identifiers.
    ''' </summary>
    Sub DefineToolbar_MadCatExtraLayerManagement()
        Dim LclTool As Object
        Dim LclToolbarName As Object = "MadCatExtraLayerManagement"
        LclTool = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(LclToolbarName, My.Resources.ActionMadCatExtraLayer)
        LclTool.AddTool("MCELdefineTable")
        LclTool.AddTool("MCELshowTable")
        LclTool.AddTool("MCELqueryTable")
        LclTool.AddSeparator()
        LclTool.AddTool("MCELsymbPresets")
        LclTool.AddSeparator()
        LclTool.AddTool("MCELeditPOLS")
        ToolbarAll.Add(LclTool, UCase(LclToolbarName))
    End Sub

    ''' <summary>
    ''' Reference-layer toolbar: the manager tool on its own, then add, move up, move down,
    ''' symbology and delete.
    ''' </summary>
    Sub DefineToolbar_MadCatReferenceLayerManagement()
        Dim LclTool As Object
        Dim LclToolbarName As Object = "MadCatReferenceLayerManagement"
        LclTool = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(LclToolbarName, My.Resources.ActionMadCatReferenceLayer)
        LclTool.AddTool("MCRLreferenceManager")
        LclTool.AddSeparator()
        LclTool.AddTool("MCRLaddLayer")
        LclTool.AddTool("MCRLmoveUp")
        LclTool.AddTool("MCRLmoveDown")
        LclTool.AddTool("MCRLsymbology")
        LclTool.AddTool("MCRLdelLayer")
        ToolbarAll.Add(LclTool, UCase(LclToolbarName))
    End Sub

    ''' <summary>
    ''' Exporting toolbar with nine identifiers in two groups.
    ''' </summary>
    Sub DefineToolbar_MadCatExportingData()
        Dim LclTool As Object
        Dim LclToolbarName As Object = "MadCatExportingData"
        LclTool = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(LclToolbarName, My.Resources.ActionMadCatExportingData)
        ' The save tools for MCML, MCSL and MCEL are gathered here, while the rest of their tools
        ' sit on other toolbars; MCELsavePTS is the only extra save entry.
        LclTool.AddTool("MCMLsave")
        LclTool.AddTool("MCSLsave")
        LclTool.AddTool("MCELsave")
        LclTool.AddTool("MCELsavePTS")
        LclTool.AddSeparator()
        ' Second group: spreadsheet and CSV saving, then three LCCS reports.
        LclTool.AddTool("GENEsaveXLS")
        LclTool.AddTool("GENEsaveCSV")
        LclTool.AddTool("LCCSshowReportFRA")
        LclTool.AddTool("LCCSshowReportShort")
        LclTool.AddTool("LCCSshowReportLong")
        ToolbarAll.Add(LclTool, UCase(LclToolbarName))
    End Sub

#End Region

End Module
