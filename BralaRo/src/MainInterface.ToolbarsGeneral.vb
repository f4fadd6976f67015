' Defines the named toolbars of the main interface. Each public Sub creates one ToolbarClass from
' a display name and an icon resource, and fills it with string tool keys and separators in a
' fixed order. It then registers the bar in the shared ToolbarAll collection under the upper-cased
' name. The subs share no state other than ToolbarAll, so they can run in any order. Each should
' run only once, though, because a second call adds another entry under the same key. Option
' Compare Text makes string comparisons written with = or Like in this module case-insensitive.
Option Compare Text

Imports Microsoft
Imports BralaRo.OS
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Partial Module MainInterface

#Region "I.  TOOLBARS e MENU' di comando"

#Region "DEFINIZIONE dei TOOLBARS (cioè raggruppamenti di pulsanti)"

    'Toolbars di optionROW01:
#Region "Toolbars per optionROW01"
    'Toolbasrs per COM:
    Public Sub DefineToolbar_GoogleTools()
        ' BarName is both the toolbar's own name and, upper-cased, its key in ToolbarAll, so
        ' renaming it also changes the key it is registered under.
        Dim BarName = "GoogleTools"
        Dim tmpBarClass = New ToolbarClass(BarName, My.Resources.ActionGoogleTools)
        With tmpBarClass
            .AddTool("GOGLshow")
            .AddTool("GOGLmode")
            .AddTool("GOGLalpha")
            .AddTool("GOGLlight")
            .AddTool("GOGLheavy")
        End With
        ' UCase normalises the key, so "GoogleTools" is stored as "GOOGLETOOLS". Option Compare
        ' Text does not extend to the keys handed to ToolbarAll.
        ToolbarAll.Add(tmpBarClass, UCase(BarName))
    End Sub
    Public Sub DefineToolbar_ZoomTools()
        Dim BarName = "ZoomTools"
        Dim tmpBarClass = New ToolbarClass(BarName, My.Resources.ActionZoomTools)
        With tmpBarClass
            .AddTool("ZOOMall")
            .AddTool("ZOOMselect")
            .AddTool("ZOOMin")
            .AddTool("ZOOMout")
            .AddTool("ZOOMscale")
            .AddTool("ZOOMback")
            .AddTool("ZOOMnext")
            .AddTool("ZOOMredraw")
            ' The separator splits the bar into two groups: the eight keys from ZOOMall to
            ' ZOOMredraw before it, and ZOOMrect, ZOOMpan and ZOOMinOut after it.
            .AddSeparator()
            .AddTool("ZOOMrect")
            .AddTool("ZOOMpan")
            .AddTool("ZOOMinOut")
        End With
        ToolbarAll.Add(tmpBarClass, UCase(BarName))
    End Sub
#End Region

    'Toolbars per optionROW02:
#Region "Toolbars per optionROW02"
    'Toolbars per GRA:
    Public Sub DefineToolbar_ArrowTools()
        ' The four keys follow the compass order N, E, S, W, and their position in the bar comes
        ' only from the order of these calls.
        Dim BarName = "ArrowTools"
        Dim tmpBarClass = New ToolbarClass(BarName, My.Resources.ActionArrowTools)
        With tmpBarClass
            .AddTool("ZOOMpanN")
            .AddTool("ZOOMpanE")
            .AddTool("ZOOMpanS")
            .AddTool("ZOOMpanW")
        End With
        ToolbarAll.Add(tmpBarClass, UCase(BarName))
    End Sub
    'Toolbats per IaC:
    Public Sub DefineToolbar_CutCopyPasteTools()
        Dim BarName = "CutCopyPasteTools"
        Dim tmpBarClass = New ToolbarClass(BarName, My.Resources.ActionCutCopyPasteTools)
        With tmpBarClass
            .AddTool("IACTcut")
            .AddTool("IACTcopy")
            .AddTool("IACTpaste")
        End With
        ToolbarAll.Add(tmpBarClass, UCase(BarName))
    End Sub
    Public Sub DefineToolbar_MeasureTools()
        Dim BarName = "MeasureTools"
        Dim tmpBarClass = New ToolbarClass(BarName, My.Resources.ActionMeasureTools)
        With tmpBarClass
            .AddTool("MEASdist")
            .AddTool("MEASrect")
            .AddTool("MEASpoly")
        End With
        ToolbarAll.Add(tmpBarClass, UCase(BarName))
    End Sub
    Public Sub DefineToolbar_QueryTools()
        Dim BarName = "QueryTools"
        Dim tmpBarClass = New ToolbarClass(BarName, My.Resources.ActionQueryTools)
        With tmpBarClass
            .AddTool("IACTidentify")
            .AddTool("IACTfind")
        End With
        ToolbarAll.Add(tmpBarClass, UCase(BarName))
    End Sub
    ''' <summary>
    ''' This bar mixes LCCS and RTLS keys, so a key's prefix does not have to match the bar it is
    ''' placed in.
    ''' </summary>
    Public Sub DefineToolbar_CodingTools()
        Dim BarName = "CodingTools"
        Dim tmpBarClass = New ToolbarClass(BarName, My.Resources.ActionCodingTools)
        With tmpBarClass
            .AddTool("LCCSeditMods")
            .AddTool("RTLScodeByTemplate")
            .AddTool("RTLScodeBySubSample")
        End With
        ToolbarAll.Add(tmpBarClass, UCase(BarName))
    End Sub
    Public Sub DefineToolbar_TableTools()
        Dim BarName = "TableTools"
        Dim tmpBarClass = New ToolbarClass(BarName, My.Resources.ActionTableTools)
        With tmpBarClass
            .AddTool("MCMLshowTable")
            .AddTool("MCMLqueryTable")
        End With
        ToolbarAll.Add(tmpBarClass, UCase(BarName))
    End Sub
    ''' <summary>
    ''' This bar gathers three blocks of keys: the PROJ keys, then the MADCAT and MC loading keys,
    ''' then the LCCS style keys. A separator closes every block except the last.
    ''' </summary>
    Public Sub DefineToolbar_ProjManag()
        Dim BarName = "ProjManag"
        Dim tmpBarClass = New ToolbarClass(BarName, My.Resources.ActionProjectManagement)
        With tmpBarClass
            'Toolbars per PRO:
            .AddTool("PROJnew")
            .AddTool("PROJopen")
            .AddTool("PROJsave")
            .AddTool("PROJsaveas")
            .AddSeparator()

            'Toolbars per MAD:
            .AddTool("MADCATrasterManager")
            .AddTool("MCMLload")
            .AddTool("MCSLload")
            .AddTool("MCELload")
            .AddTool("MCRLreferenceManager")
            .AddSeparator()

            'Toolbars per LCC:
            .AddTool("LCCSstyleOPEN")
            .AddTool("LCCSstyleCREATE")
            .AddTool("LCCSstyleEDIT")
            .AddTool("LCCSstyleCLOSE")
        End With
        ToolbarAll.Add(tmpBarClass, UCase(BarName))
    End Sub
#End Region

    'Toolbars per optionROW04:
#Region "Toolbars per optionROW04"
    'Toolbars per POL+GEN 
    Public Sub DefineToolbar_DrawingByPolygons()
        ' Three AddSeparator calls split this bar into four groups: seven POLS editing keys, five
        ' further POLS keys, the two GENE keys, and POLScopyTo with POLSmoveTo.
        Dim BarName = "DrawingByPolygons"
        Dim tmpBarClass = New ToolbarClass(BarName, My.Resources.ActionEditPolygons)
        With tmpBarClass
            .AddTool("POLSadd")
            .AddTool("POLSwand")
            .AddTool("POLSaddVertex")
            .AddTool("POLSdelVertex")
            .AddTool("POLSsplit")
            .AddTool("POLSmerge")
            .AddTool("POLSdel")
            .AddSeparator()
            .AddTool("POLSdelAll")
            .AddTool("POLSdelSmall")
            .AddTool("POLSdissolve")
            .AddTool("POLScodeByPols")
            .AddTool("POLStopologyFix")
            .AddSeparator()

            .AddTool("GENEemptyTable")
            .AddTool("GENEreclassTable")
            .AddSeparator()

            .AddTool("POLScopyTo")
            .AddTool("POLSmoveTo")
        End With
        ' The bar is registered under "DRAWINGBYPOLYGONS". Its tool keys are plain strings, so a
        ' misspelt key is not caught when this sub compiles.
        ToolbarAll.Add(tmpBarClass, UCase(BarName))
    End Sub
#End Region

#End Region

#End Region

End Module
