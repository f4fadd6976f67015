' Builds the program's named toolbars: window layouts, LCCS settings, selection, symbology and
' four raster tool variants. Each sub creates a ToolbarClass from a name and an icon resource,
' adds tool keys and separators in the order they will appear, and then stores the toolbar in the
' shared toolbarAll collection under its upper-cased name. The subs share no state except
' toolbarAll, and each call adds one entry. Option Compare Text makes string comparisons in this
' file ignore case.
Option Compare Text

Imports BralaRo.GeoVIS
Imports BralaRo.Ruler
Imports BralaRo.Utilities
Imports BralaRo.GeoVIS.GrafLayer
Imports BralaRo.GeoVIS.OGRDB
Imports BralaRo.GeoVIS.UiControls
Imports BralaRo.Forms.UiControls
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS

Partial Module MainInterface
#Region "Toolbars"

#Region "DefineToolbars"

    Public Sub DefineToolbar_MultipleWindows()
        '****************************************************************************
        'toolbarMultipleWindows
        '****************************************************************************
        Dim toolbarMultipleWindows As Object = "MultipleWindows"
        ' The name string serves twice: as the caption passed to ToolbarClass and, upper-cased, as
        ' the key in toolbarAll. Because tb is typed Object, AddTool and AddSeparator are bound at
        ' run time, so a misspelled member name fails only when the sub runs.
        Dim tb As Object = New ToolbarClass(CStr(toolbarMultipleWindows), My.Resources.ActionMultipleWindows)

        ' Tools show in the order they are added. The four layout keys come before the separator,
        ' and the synchronize tool sits apart after it.
        tb.AddTool("MULTIunique")
        tb.AddTool("MULTIhorizontal")
        tb.AddTool("MULTIvertical")
        tb.AddTool("MULTIfour")
        tb.AddSeparator()
        tb.AddTool("MULTIsyncronize")

        ' The key is upper-cased, so "MultipleWindows" is stored as "MULTIPLEWINDOWS". Any lookup
        ' must use that same form unless the collection itself ignores case.
        toolbarAll.Add(tb, UCase(toolbarMultipleWindows))

    End Sub

    Public Sub DefineToolbar_LCCSbar()
        '****************************************************************************
        'toolbarVELMELIN
        '****************************************************************************
        Dim toolbarVELMELIN As Object = "LCCSbar"
        ' The variable name does not match the toolbar. Caption and key both come from its value
        ' "LCCSbar", which is stored as "LCCSBAR".
        Dim tb As Object = New ToolbarClass(CStr(toolbarVELMELIN), My.Resources.ActionLCCSbar)

        ' The four numbered setting tools and the show-changes tool come first. The
        ' change-settings tool is placed alone after the separator.
        tb.AddTool("LCCSenableSetting1")
        tb.AddTool("LCCSenableSetting2")
        tb.AddTool("LCCSenableSetting3")
        tb.AddTool("LCCSenableSetting4")
        tb.AddTool("LCCSshowChanges")
        tb.AddSeparator()
        tb.AddTool("LCCSchangeSettings")

        toolbarAll.Add(tb, UCase(toolbarVELMELIN))
    End Sub

    Public Sub DefineToolbar_Selection()
        '****************************************************************************
        'toolbarSelection
        '****************************************************************************
        Dim toolbarSelection As Object = "Selection"
        Dim tb As Object = New ToolbarClass(CStr(toolbarSelection), My.Resources.ActionSelection)

        ' Each tool is linked only by its key string, passed unchanged, so the spelling of the key
        ' is what ties the button to its tool. The digitizing stop key comes ahead of the
        ' selection keys.
        tb.AddTool("IACTdigitStop")
        tb.AddTool("POLSselect")
        tb.AddTool("POLSselectBYPOL")
        tb.AddTool("POLSselectBYRUBBER")
        tb.AddTool("POLSselectBYBLINDRUBBER")
        tb.AddTool("POLSselectSLICING")
        tb.AddTool("SELECTIONnone")
        tb.AddTool("SELECTIONinvert")
        tb.AddTool("POLSselectAll")

        toolbarAll.Add(tb, UCase(toolbarSelection))
    End Sub

    Public Sub DefineToolbar_SymbologyType()
        '****************************************************************************
        'toolbarSymbology
        '****************************************************************************
        Dim toolbarSymbologyType As Object = "SymbologyType"
        Dim tb As Object = New ToolbarClass(CStr(toolbarSymbologyType), My.Resources.ActionSymbology)

        tb.AddTool("MCMLfillSolidNormOutline")
        tb.AddTool("MCMLfillTraspNormOutline")
        tb.AddTool("MCMLcoloredOutline")

        toolbarAll.Add(tb, UCase(toolbarSymbologyType))
    End Sub

    Public Sub DefineToolbar_MadCatLoadRasterData()
        '****************************************************************************
        'toolbarMadCatLoadRasterData
        '****************************************************************************
        Dim toolbarMadCatLoadRasterData As Object = "MadCatLoadRasterData"
        Dim tb As Object = New ToolbarClass(CStr(toolbarMadCatLoadRasterData), My.Resources.ActionMadCatRasterTools)

        ' This is the single-view variant. It has one combine-view tool, and it is the only raster
        ' toolbar here with the export-view and clip tools.
        tb.AddTool("RTLScombineViewSINGLE")
        tb.AddTool("RTLSstretchRaster")
        tb.AddSeparator()
        tb.AddTool("GOGLexportView")
        tb.AddTool("RTLSrasterCapture")
        tb.AddTool("RTLSclip")
        tb.AddTool("RTLSrasterCalculate")
        tb.AddTool("RTLSpolygonAverage")

        toolbarAll.Add(tb, UCase(toolbarMadCatLoadRasterData))
    End Sub
    Public Sub DefineToolbar_MadCatLoadRasterDataHorizontal()
        '****************************************************************************
        'toolbarMadCatLoadRasterDataHorizontal
        '****************************************************************************
        Dim toolbarMadCatLoadRasterDataHorizontal As Object = "MadCatLoadRasterDataHorizontal"
        Dim tb As Object = New ToolbarClass(CStr(toolbarMadCatLoadRasterDataHorizontal), My.Resources.ActionMadCatRasterTools)

        ' Compared with the single-view toolbar, this one starts with the raster manager and uses
        ' two combine-view keys, UPPER and LOWER. It drops the export and clip tools.
        tb.AddTool("MADCATrasterManager")
        tb.AddSeparator()
        tb.AddTool("RTLScombineViewUPPER")
        tb.AddTool("RTLScombineViewLOWER")
        tb.AddTool("RTLSstretchRaster")
        tb.AddTool("RTLSrasterCapture")
        tb.AddSeparator()
        tb.AddTool("RTLSrasterCalculate")
        tb.AddTool("RTLSpolygonAverage")

        toolbarAll.Add(tb, UCase(toolbarMadCatLoadRasterDataHorizontal))
    End Sub
    Public Sub DefineToolbar_MadCatLoadRasterDataVertical()
        '****************************************************************************
        'toolbarMadCatLoadRasterDataVertical
        '****************************************************************************
        Dim toolbarMadCatLoadRasterDataVertical As Object = "MadCatLoadRasterDataVertical"
        Dim tb As Object = New ToolbarClass(CStr(toolbarMadCatLoadRasterDataVertical), My.Resources.ActionMadCatRasterTools)

        tb.AddTool("MADCATrasterManager")
        tb.AddSeparator()
        ' The sequence is the same as the horizontal toolbar, except that LEFT and RIGHT
        ' combine-view keys replace UPPER and LOWER.
        tb.AddTool("RTLScombineViewLEFT")
        tb.AddTool("RTLScombineViewRIGHT")
        tb.AddTool("RTLSstretchRaster")
        tb.AddTool("RTLSrasterCapture")
        tb.AddSeparator()
        tb.AddTool("RTLSrasterCalculate")
        tb.AddTool("RTLSpolygonAverage")

        toolbarAll.Add(tb, UCase(toolbarMadCatLoadRasterDataVertical))
    End Sub

    Public Sub DefineToolbar_MadCatLoadRasterDataFour()
        '****************************************************************************
        'toolbarMadCatLoadRasterDataFour
        '****************************************************************************
        Dim toolbarMadCatLoadRasterDataFour As Object = "MadCatLoadRasterDataFour"
        Dim tb As Object = New ToolbarClass(CStr(toolbarMadCatLoadRasterDataFour), My.Resources.ActionMadCatRasterTools)

        tb.AddTool("MADCATrasterManager")
        tb.AddSeparator()
        ' Here there are four combine-view keys, numbered 0 to 3, instead of directional names.
        ' The rest matches the other multi-view raster toolbars.
        tb.AddTool("RTLScombineView0")
        tb.AddTool("RTLScombineView1")
        tb.AddTool("RTLScombineView2")
        tb.AddTool("RTLScombineView3")
        tb.AddTool("RTLSstretchRaster")
        tb.AddTool("RTLSrasterCapture")
        tb.AddSeparator()
        tb.AddTool("RTLSrasterCalculate")
        tb.AddTool("RTLSpolygonAverage")

        ' All four raster variants share one icon resource, but their names differ, so each is
        ' stored under its own upper-cased key.
        toolbarAll.Add(tb, UCase(toolbarMadCatLoadRasterDataFour))
    End Sub

#End Region
#End Region

End Module
