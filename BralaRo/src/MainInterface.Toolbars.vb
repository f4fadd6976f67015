' Builds named toolbar definitions, each an ordered list of tool identifiers and "#SEP#" markers,
' and stores them in ToolbarAll under the upper-cased name. It then renders those definitions as
' buttons on a ToolStrip or as items in a ListView. MakeAllToolbar has to fill ToolbarAll before
' ToolbarAdd or ToolstripMainMake runs, because both look toolbars up by name there. Option
' Compare Text makes every string comparison here case-insensitive, including the "#SEP#" and
' "Show" tests.
Option Compare Text

Imports BralaRo.SharedCode
Imports BralaRo.TNEditor
Imports BralaRo.Symbology
Imports BralaRo.GeoVIS

Imports Microsoft.Win32

Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Reflection
Imports System.Runtime.InteropServices

Module MainInterface

	''' <summary>
	''' Registers the print toolbar under "PRINTING". The AddTool order becomes the button order,
	''' because ToolbarAdd walks Tools in sequence.
	''' </summary>
	Public Sub DefineToolbar_Printing()

		Dim SubGroupName As String

		SubGroupName = "Printing"
		Dim Toolbar_Printing As New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(SubGroupName, My.Resources.ActionPrinting)

		'Toolbar Elements
		Toolbar_Printing.AddTool("GENEpageSetup")
		Toolbar_Printing.AddTool("GENEprinterSetup")
		Toolbar_Printing.AddTool("GENEprint")

		'Adds the toolbar to the main collection
		ToolbarAll.Add(Toolbar_Printing, UCase(SubGroupName))

	End Sub

	''' <summary>
	''' Registers eight show, hide and activate tools under "THEMEMANAGEMENT", using the same
	''' pattern as the other definitions.
	''' </summary>
	Public Sub DefineToolbar_ThemeManagement()

		Dim SubGroupName As String

		SubGroupName = "ThemeManagement"
		Dim Toolbar_ProjManag As New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(SubGroupName, My.Resources.ActionThemeManagement)

		'Toolbar Elements
		Toolbar_ProjManag.AddTool("PROJmainActivate")
		Toolbar_ProjManag.AddTool("PROJextraActivate")
		Toolbar_ProjManag.AddTool("PROJmainShow")
		Toolbar_ProjManag.AddTool("PROJmainHide")
		Toolbar_ProjManag.AddTool("PROJextraShow")
		Toolbar_ProjManag.AddTool("PROJextraHide")
		Toolbar_ProjManag.AddTool("PROJsamplefieldsShow")
		Toolbar_ProjManag.AddTool("PROJsamplefieldsHide")

		'Adds the toolbar to the main collection
		ToolbarAll.Add(Toolbar_ProjManag, UCase(SubGroupName))

	End Sub

	Public Sub DefineToolbar_ZoomTools2()

		Dim SubGroupName As String

		SubGroupName = "ZoomTools2"
		Dim Toolbar_ZoomTools2 As New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(SubGroupName, My.Resources.ActionZoomToolsAdditional)

		'Toolbar Elements
		Toolbar_ZoomTools2.AddTool("ZOOMraster")
		Toolbar_ZoomTools2.AddTool("ZOOMarcs")
		Toolbar_ZoomTools2.AddTool("ZOOMpoints")
		Toolbar_ZoomTools2.AddTool("ZOOMpolygons")

		'Adds the toolbar to the main collection
		ToolbarAll.Add(Toolbar_ZoomTools2, UCase(SubGroupName))

	End Sub

	''' <summary>
	''' Registers a "MEASURETOOLS" toolbar holding one tool followed by a separator. ToolbarAdd
	''' turns that trailing separator into a real one, because a tool comes before it.
	''' </summary>
	Public Sub _ToolAdd_AccuracySampleSel(ByRef wToolControl As Object, ByVal ResetToolControl As Boolean)

		Dim SubGroupName As String

		SubGroupName = "MeasureTools"
		Dim Toolbar_MeasureTools As New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(SubGroupName, "XX")

		'Toolbar Elements
		Toolbar_MeasureTools.AddTool("MEASdist")
		Toolbar_MeasureTools.AddSeparator()

		'Adds the toolbar to the main collection
		ToolbarAll.Add(Toolbar_MeasureTools, UCase(SubGroupName))

	End Sub

	Public Sub _ToolAdd_AccuracyChecking(ByRef wToolControl As Object, ByVal ResetToolControl As Boolean)

		Dim SubGroupName As String

		SubGroupName = "MeasureTools"
		Dim Toolbar_MeasureTools As New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(SubGroupName, "XX")

		'Toolbar Elements
		Toolbar_MeasureTools.AddTool("MEASdist")
		Toolbar_MeasureTools.AddSeparator()

		'Adds the toolbar to the main collection
		ToolbarAll.Add(Toolbar_MeasureTools, UCase(SubGroupName))

	End Sub

	Public Sub _ToolAdd_AccuracyStatistics(ByRef wToolControl As Object, ByVal ResetToolControl As Boolean)

		Dim SubGroupName As String

		SubGroupName = "MeasureTools"
		Dim Toolbar_MeasureTools As New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(SubGroupName, "XX")

		'Toolbar Elements
		Toolbar_MeasureTools.AddTool("MEASdist")
		Toolbar_MeasureTools.AddSeparator()

		'Adds the toolbar to the main collection
		ToolbarAll.Add(Toolbar_MeasureTools, UCase(SubGroupName))

	End Sub

	Public Sub _ToolAdd_AccuracySettings(ByRef wToolControl As Object, ByVal ResetToolControl As Boolean)

		Dim SubGroupName As String

		SubGroupName = "MeasureTools"
		Dim Toolbar_MeasureTools As New BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass(SubGroupName, "XX")

		'Toolbar Elements
		Toolbar_MeasureTools.AddTool("MEASdist")
		Toolbar_MeasureTools.AddSeparator()

		'Adds the toolbar to the main collection
		ToolbarAll.Add(Toolbar_MeasureTools, UCase(SubGroupName))

	End Sub

	''' <summary>
	''' Passing True empties ToolbarAll before every definition is added again. Passing False adds
	''' the definitions to whatever the collection already holds.
	''' </summary>
	Public Sub MakeAllToolbar(ByVal FlagInitialize As Boolean)

		If FlagInitialize Then
			ToolbarAll.Clear()
		End If

		DefineToolbar_ProjUtility()
		DefineToolbar_GoogleTools()
		DefineToolbar_ZoomTools()
		DefineToolbar_CutCopyPasteTools()
		DefineToolbar_MeasureTools()
		DefineToolbar_Selection()
		DefineToolbar_QueryTools()
		DefineToolbar_CodingTools()
		DefineToolbar_TableTools()

		DefineToolbar_MultipleWindows()
		DefineToolbar_LCCSbar()
		DefineToolbar_ArrowTools()
		DefineToolbar_SymbologyType()
		DefineToolbar_ProjManag()

		DefineToolbar_MadCatLoadRasterData()
		DefineToolbar_MadCatLoadRasterDataHorizontal()
		DefineToolbar_MadCatLoadRasterDataVertical()
		DefineToolbar_MadCatLoadRasterDataFour()
		DefineToolbar_MadCatRegionOfInterest()
		DefineToolbar_MadCatSegmentation()
		DefineToolbar_MadCatSamplesManagement()
		DefineToolbar_DrawingByPolygons()
		DefineToolbar_MadCatPolygonsClassification()
		DefineToolbar_MadCatChangeDetection()
		DefineToolbar_MadCatExtendedCodingTools()
		DefineToolbar_MadCatExtraLayerManagement()
		DefineToolbar_MadCatReferenceLayerManagement()
		DefineToolbar_MadCatExportingData()

	End Sub

	''' <summary>
	''' Fills the main strip from a fixed layout, adding optional toolbars only when the user's
	''' Interface settings say so.
	''' </summary>
	Public Sub ToolstripMainMake(ByRef wToolStrip As System.Windows.Forms.ToolStrip)

		' Only this first call resets the strip. Every later call appends to what is already
		' there.
		ToolbarAdd(wToolStrip, "ProjUtility", True)
		' An optional block appears only when its stored setting reads Show. The separator sits
		' inside each block, so a hidden toolbar leaves no empty divider behind.
		If LoadSetting("Interface", "ShowToolbarTable", "") = "Show" Then ToolbarAdd(wToolStrip, "TableTools", False)
		ToolAddSeparator(wToolStrip)
		ToolbarAdd(wToolStrip, "GoogleTools", False)
		ToolAddSeparator(wToolStrip)
		ToolbarAdd(wToolStrip, "ZoomTools", False)

		If LoadSetting("Interface", "ShowToolbarClipboard", "") = "Show" Then
			ToolAddSeparator(wToolStrip)
			ToolbarAdd(wToolStrip, "CutCopyPasteTools", False)
		End If

		If LoadSetting("Interface", "ShowToolbarMeasure", "") = "Show" Then
			ToolAddSeparator(wToolStrip)
			ToolbarAdd(wToolStrip, "MeasureTools", False)
		End If

		ToolAddSeparator(wToolStrip)
		ToolbarAdd(wToolStrip, "Selection", False)
		ToolAddSeparator(wToolStrip)
		ToolbarAdd(wToolStrip, "QueryTools", False)
		ToolbarAdd(wToolStrip, "CodingTools", False)

		If LoadSetting("Interface", "ShowToolbarVelmelinSettings", "") = "Show" Then
			ToolAddSeparator(wToolStrip)
			ToolbarAdd(wToolStrip, "LCCSbar", False)
		End If

		If LoadSetting("Interface", "ShowToolbarMultipleWindows", "") = "Show" Then
			ToolAddSeparator(wToolStrip)
			ToolbarAdd(wToolStrip, "MultipleWindows", False)
		End If

		If LoadSetting("Interface", "ShowToolbarSymbologyType", "") = "Show" Then
			ToolAddSeparator(wToolStrip)
			ToolbarAdd(wToolStrip, "SymbologyType", False)
		End If

	End Sub

	''' <summary>
	''' Renders the named toolbar into wToolControl through late binding, which lets the same code
	''' serve a ToolStrip and a ListView.
	''' </summary>
	Public Sub ToolbarAdd(ByRef wToolControl As Object, ByVal ToolbarName As String, Optional ByVal ResetToolControl As Boolean = True)

		Dim InsertLastSeparator As Boolean
		Dim GroupName As String
		Dim CurTool As String
		Dim CurToolbar As BralaRo.GeoVIS.DichiarazioniGeoVIS.ToolbarClass

		GroupName = ""

		' The name is checked before any reset. An unknown name therefore shows a message and
		' leaves the control's current items untouched.
		If ToolbarAll.Contains(UCase(ToolbarName)) = False Then
			MsgBox(My.Resources.ErrorToolbarNotDefined + ": " + ToolbarName)
			Exit Sub
		End If

		If ResetToolControl Then

			' Strip item images are released before the items are cleared. For a ListView, its
			' groups are cleared as well.
			If TypeOf wToolControl Is System.Windows.Forms.ToolStrip Then MenuImagesRelease(wToolControl.Items)
			wToolControl.Items.Clear()

			If TypeOf wToolControl Is System.Windows.Forms.ListView Then
				wToolControl.Groups.Clear()
			End If

		End If

		' ListView tools start in a group keyed "Group0" with an empty header. Each inserted
		' separator returns the group name used by the tools that follow it.
		If TypeOf wToolControl Is System.Windows.Forms.ListView Then
			GroupName = "Group" & "0"
			wToolControl.Groups.Add(GroupName, "")
			wToolControl.ShowGroups = True
		End If

		CurToolbar = ToolbarAll(UCase(ToolbarName))

		' The flag is set only after a tool is added and cleared after a separator is placed. This
		' drops leading separators and collapses repeated ones; for example, the list SEP, A, SEP,
		' SEP, B renders as A, separator, B.
		InsertLastSeparator = False

		For Each CurTool In CurToolbar.Tools

			' In Visual Basic a string compared with Nothing is treated as empty, so both Nothing
			' and "" entries are skipped here.
			If CurTool <> Nothing Then
				If CurTool = "#SEP#" Then 'Separator
					If InsertLastSeparator Then
						GroupName = ToolAddSeparator(wToolControl) 'Insert last adjacent Separator
						InsertLastSeparator = False
					End If
				Else
					' Each tool goes into the current group, which is empty for a ToolStrip.
					ToolAddFunc(wToolControl, CurTool, GroupName)
					InsertLastSeparator = True
				End If
			End If

		Next

	End Sub

End Module
