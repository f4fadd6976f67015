' Builds the main menu strip from a registry of commands and routes menu clicks to
' ExecuteFunction. AddFunction stores each command in FuncsAll under its upper-cased name.
' MenuMake disposes the old item images, clears the strip and walks a fixed layout through
' MenuItemAdd, MenuDropItemAdd and MenuDropFuncAdd. These load an optional bitmap from
' Settings.DirImages and register items that have an exclusive group in ToolMenuCheckedColl. Every
' item's Name holds its command, which MenuClick passes on with a readable description, so a
' command must be registered before MenuMake lists it. Option Compare Text makes the string
' comparisons here ignore case.
Option Compare Text

Imports BralaRo.GeoVIS.DichiarazioniGeoVIS

Partial Module MainInterface

    ''' <summary>
    ''' Upper-casing the key matches the form MenuDropFuncAdd tests with Contains, so a command
    ''' registered here under any casing is found when the menu is built.
    ''' </summary>
    Private Sub AddFunction(ByVal newCmd As String, Optional ByVal newTitolo As String = "", Optional ByVal newTooltip As String = "", Optional ByVal newShortcut As Long = 0, Optional ByVal newGruppoExcl As String = "")
        FuncsAll.Add(New FuncClass(newCmd, newTitolo, newTooltip, newShortcut, newGruppoExcl), UCase(newCmd))
    End Sub

    ''' <summary>
    ''' A top-level menu is built only when its "MN_"-prefixed key is not hidden in
    ''' Settings.GeneralToolsHide. MenuDropFuncAdd can still drop each entry inside on its own, so a
    ''' built menu may be shorter than the layout below.
    ''' </summary>
    Public Sub MenuMake(ByRef wMenuStrip As MenuStrip)
        'ricostruisce lo strip del menu' con le info in VariabiliGlobali (poiche' alcune info 
        'possono essere stravolte nel corso del tempo cambiando il progetto

        Dim wMenuItem, wDropItem As ToolStripMenuItem
        Dim ii As Integer

        ' Images came from Image.FromFile, which keeps the bitmap file open until the image is
        ' disposed. They are released while the items are still reachable, because Clear would
        ' drop the references without freeing them.
        MenuImagesRelease(wMenuStrip.Items)
        wMenuStrip.Items.Clear()

        'File---------------------------------------------------------------------------------
        If Not Settings.GeneralToolsHide("MN_Menu_File") Then
            ' Top-level names double as bitmap file names: a Menu_File.bmp in Settings.DirImages
            ' becomes this menu's icon if it exists.
            wMenuItem = MenuItemAdd(wMenuStrip, "Menu_File", My.Resources.MenuFile, 0, "")
            wDropItem = MenuDropFuncAdd(wMenuItem, "PROJnew")
            wDropItem = MenuDropFuncAdd(wMenuItem, "PROJopen")
            wDropItem = MenuDropFuncAdd(wMenuItem, "PROJsave")
            wDropItem = MenuDropFuncAdd(wMenuItem, "PROJsaveas")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "GENEpageSetup")
            wDropItem = MenuDropFuncAdd(wMenuItem, "GENEprinterSetup")
            wDropItem = MenuDropFuncAdd(wMenuItem, "GENEprint")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "GENEhistory")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "GENEsaveXLS")
            wDropItem = MenuDropFuncAdd(wMenuItem, "GENEsaveCSV")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "LCCSshowReportFRA")
            wDropItem = MenuDropFuncAdd(wMenuItem, "LCCSshowReportShort")
            wDropItem = MenuDropFuncAdd(wMenuItem, "LCCSshowReportLong")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "PROJgeneralInformation")
            wDropItem = MenuDropFuncAdd(wMenuItem, "PROJhistory")
            MenuDropSeparatorAdd(wMenuItem)
            ' Adds Settings.NumMemo + 1 recent-project slots, numbered from 0. For NumMemo = 3
            ' these are LOPRpreviousProject0 to LOPRpreviousProject3. Each slot must be registered
            ' in FuncsAll, and MenuDropFuncAdd leaves out any slot with no stored project.
            For ii = 0 To Settings.NumMemo
                wDropItem = MenuDropFuncAdd(wMenuItem, "LOPRpreviousProject" & ii)
            Next
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "GENEexit")
        End If

        'Edit---------------------------------------------------------------------------------
        If Not Settings.GeneralToolsHide("MN_Menu_Edit") Then
            wMenuItem = MenuItemAdd(wMenuStrip, "Menu_Edit", My.Resources.MenuEdit, 0, "")
            wDropItem = MenuDropFuncAdd(wMenuItem, "GENEundo")
            wDropItem = MenuDropFuncAdd(wMenuItem, "GENEredo")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "IACTcut")
            wDropItem = MenuDropFuncAdd(wMenuItem, "IACTcopy")
            wDropItem = MenuDropFuncAdd(wMenuItem, "IACTpaste")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "IACTdelete")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "IACTdigitStop")
            wDropItem = MenuDropFuncAdd(wMenuItem, "SELECTIONnone")
            wDropItem = MenuDropFuncAdd(wMenuItem, "SELECTIONinvert")
            ' This entry is a submenu header, not a command. The polygon-selection functions below
            ' go into its own drop-down, and MenuClick ignores clicks on it because it has
            ' drop-down items.
            wDropItem = MenuDropItemAdd(wMenuItem, "Menu_Edit_SelPol", My.Resources.MenuEditSelectPolygons, 0, "")
            Dim wDropItemSelPol As ToolStripMenuItem = wDropItem
            wDropItem = MenuDropFuncAdd(wDropItemSelPol, "POLSselect")
            wDropItem = MenuDropFuncAdd(wDropItemSelPol, "POLSselectBYPOL")
            wDropItem = MenuDropFuncAdd(wDropItemSelPol, "POLSselectBYRUBBER")
            wDropItem = MenuDropFuncAdd(wDropItemSelPol, "POLSselectBYBLINDRUBBER")
            wDropItem = MenuDropFuncAdd(wDropItemSelPol, "POLSselectSLICING")
            wDropItem = MenuDropFuncAdd(wDropItemSelPol, "POLSselectAll")
            wDropItem = MenuDropFuncAdd(wDropItemSelPol, "POLSselectInv")
            wDropItem = MenuDropFuncAdd(wDropItemSelPol, "POLSselectNone")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "MCMLpreviousCur")
            wDropItem = MenuDropFuncAdd(wMenuItem, "MCMLnextCur")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "GOGLfind")
        End If
        'View
        If Not Settings.GeneralToolsHide("MN_Menu_View") Then
            wMenuItem = MenuItemAdd(wMenuStrip, "Menu_View", My.Resources.MenuView, 0, "")
            wDropItem = MenuDropFuncAdd(wMenuItem, "ZOOMall")
            wDropItem = MenuDropFuncAdd(wMenuItem, "ZOOMselect")
            wDropItem = MenuDropFuncAdd(wMenuItem, "ZOOMin")
            wDropItem = MenuDropFuncAdd(wMenuItem, "ZOOMout")
            wDropItem = MenuDropFuncAdd(wMenuItem, "ZOOMscale")
            wDropItem = MenuDropFuncAdd(wMenuItem, "ZOOMback")
            wDropItem = MenuDropFuncAdd(wMenuItem, "ZOOMnext")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "ZOOMrect")
            wDropItem = MenuDropFuncAdd(wMenuItem, "ZOOMpan")
            wDropItem = MenuDropFuncAdd(wMenuItem, "ZOOMinOut")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "ZOOMredraw")
            ' This submenu is nested inside the View block, so it appears only when both the View
            ' key and this key are not hidden.
            If Not Settings.GeneralToolsHide("MN_Menu_View_Google") Then
                MenuDropSeparatorAdd(wMenuItem)
                wDropItem = MenuDropItemAdd(wMenuItem, "Menu_View_Google", My.Resources.MenuViewGoogleSyncro, 0, "")
                Dim wDropItemGoogle As ToolStripMenuItem = wDropItem
                wDropItem = MenuDropFuncAdd(wDropItemGoogle, "GOGLshow")
                wDropItem = MenuDropFuncAdd(wDropItemGoogle, "GOGLmode")
                wDropItem = MenuDropFuncAdd(wDropItemGoogle, "GOGLalpha")
                wDropItem = MenuDropFuncAdd(wDropItemGoogle, "GOGLlight")
                wDropItem = MenuDropFuncAdd(wDropItemGoogle, "GOGLheavy")
            End If
        End If

        'Strumenti---------------------------------------------------------------------------------
        If Not Settings.GeneralToolsHide("MN_Menu_Tools") Then
            wMenuItem = MenuItemAdd(wMenuStrip, "Menu_Tools", My.Resources.MenuTools, 0, "")
            wDropItem = MenuDropItemAdd(wMenuItem, "Menu_Tools_ProjectSettings", My.Resources.MenuToolsProjectSettings, 0, "")
            Dim wDropItemProject As ToolStripMenuItem = wDropItem
            wDropItem = MenuDropFuncAdd(wDropItemProject, "PROJdefaultColors")
            wDropItem = MenuDropFuncAdd(wDropItemProject, "PROJdrawingAndEditingOptions")
            wDropItem = MenuDropFuncAdd(wDropItemProject, "PROJmagicWandOptions")
            wDropItem = MenuDropItemAdd(wMenuItem, "Menu_Tools_InterfaceSettings", My.Resources.MenuToolsInterfaceSettings, 0, "")
            Dim wDropItemInterface As ToolStripMenuItem = wDropItem
            wDropItem = MenuDropFuncAdd(wDropItemInterface, "GENEtoggleActionsTree")
            wDropItem = MenuDropFuncAdd(wDropItemInterface, "LCCStoggleLegend")
            wDropItem = MenuDropFuncAdd(wDropItemInterface, "GENEtoggleWinThemes")
            wDropItem = MenuDropFuncAdd(wDropItemInterface, "PROJvisualizationAdvanced")
            wDropItem = MenuDropItemAdd(wMenuItem, "Menu_Tools_VelmelinLegend", My.Resources.MenuToolsShowHideVelmelinLegend, 0, "")
            Dim wDropItemVelmelinLegend As ToolStripMenuItem = wDropItem
            ' The same command also sits in the interface-settings submenu. Both items carry the
            ' same Name, so either one runs the same command through MenuClick.
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCStoggleLegend")
            MenuDropSeparatorAdd(wDropItemVelmelinLegend)
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCSchangeSettings")
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCSuseVelmelinCoding")
            MenuDropSeparatorAdd(wDropItemVelmelinLegend)
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCSenableSetting1")
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCSenableSetting2")
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCSenableSetting3")
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCSenableSetting4")
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCSshowChanges")
            MenuDropSeparatorAdd(wDropItemVelmelinLegend)
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCStoggleVELMELIN3editing")
            MenuDropSeparatorAdd(wDropItemVelmelinLegend)
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCSstyleOPEN")
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCSstyleCREATE")
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCSstyleEDIT")
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCSbackupVelmelinSHO")
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCSrestoreVelmelinSHO")
            wDropItem = MenuDropFuncAdd(wDropItemVelmelinLegend, "LCCSstyleCLOSE")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropItemAdd(wMenuItem, "Menu_Tools_Macro", My.Resources.MenuToolsMacro, 0, "")
            Dim wDropItemMacro As ToolStripMenuItem = wDropItem
            wDropItem = MenuDropFuncAdd(wDropItemMacro, "MACROstart")
            wDropItem = MenuDropFuncAdd(wDropItemMacro, "MACROstop")
            wDropItem = MenuDropFuncAdd(wDropItemMacro, "MACROmanager")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "PROJcoordConv")
            wDropItem = MenuDropFuncAdd(wMenuItem, "PROJcoordTraslate")
            wDropItem = MenuDropFuncAdd(wMenuItem, "PROJcoordRotate")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "GENEoptions")
        End If

        'External Applications
        If Not Settings.GeneralToolsHide("MN_Menu_Applications") Then
            wMenuItem = MenuItemAdd(wMenuStrip, "Menu_Applications", My.Resources.ManuApplications, 0, "")
            wDropItem = MenuDropFuncAdd(wMenuItem, "APPLMADtools")
            wDropItem = MenuDropFuncAdd(wMenuItem, "APPLFRAtools")
        End If

        'Finestra-----------------------------------------------------------------------------------
        If Not Settings.GeneralToolsHide("MN_Menu_Window") Then
            wMenuItem = MenuItemAdd(wMenuStrip, "Menu_Window", My.Resources.MenuWindow, 0, "")
            wDropItem = MenuDropFuncAdd(wMenuItem, "MULTIunique")
            wDropItem = MenuDropFuncAdd(wMenuItem, "MULTIhorizontal")
            wDropItem = MenuDropFuncAdd(wMenuItem, "MULTIvertical")
            wDropItem = MenuDropFuncAdd(wMenuItem, "MULTIfour")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "MULTIsyncronize")
        End If

        'FRA----------------------------------------------------------------------------------------
        If Not Settings.GeneralToolsHide("MN_Menu_FRA") Then
            wMenuItem = MenuItemAdd(wMenuStrip, "Menu_FRA", My.Resources.MenuFRA, 0, "")
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWnewProject")
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWnewProjectByFolder")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWstandardizeStructureLC")
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWstandardizeStructureLU")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWopenLandCoverLegend")
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWopenLandCoverAfricaLegend")
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWopenLandUseSimpleLegend")
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWopenLandUseFullLegend")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWshowChanges")
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWhideChanges")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWshowTreeCoverChanges")
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWshowTreeCoverLost")
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWshowTreeCoverNew")
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWshowForestLandUseChanges")
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWshowForestLandUseLost")
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWshowForestLandUseNew")
            MenuDropSeparatorAdd(wMenuItem)
            wDropItem = MenuDropFuncAdd(wMenuItem, "FRAWcover2use")
        End If

        'Aiuto--------------------------------------------------------------------------------------
        If Not Settings.GeneralToolsHide("MN_Menu_Help") Then
            wMenuItem = MenuItemAdd(wMenuStrip, "Menu_Help", My.Resources.MenuHelp, 0, "")
            wDropItem = MenuDropFuncAdd(wMenuItem, "HELPcontents")
            wDropItem = MenuDropFuncAdd(wMenuItem, "HELPmacroReference")
            wDropItem = MenuDropFuncAdd(wMenuItem, "HELPsegmentation")
            wDropItem = MenuDropFuncAdd(wMenuItem, "HELPcheckUpgrade")
            wDropItem = MenuDropFuncAdd(wMenuItem, "HELPAbout")
        End If
    End Sub

    ''' <summary>
    ''' Items.Add(text, image, handler) appends at the end, so the new menu is read back as the last
    ''' item of the strip. A shortcut is applied only when it is positive, so 0 leaves the menu
    ''' without one.
    ''' </summary>
    Function MenuItemAdd(ByRef wMenuStrip As MenuStrip, ByVal newName As String, ByVal newText As String, ByVal newShortcut As Long, ByVal newGruppoExcl As String) As ToolStripMenuItem
        If IO.File.Exists(Settings.DirImages + newName + ".bmp") Then
            wMenuStrip.Items.Add(newText, Image.FromFile(Settings.DirImages + newName + ".bmp"), AddressOf MenuClick)
        Else
            wMenuStrip.Items.Add(newText, Nothing, AddressOf MenuClick)
        End If
        Dim wMenuItem As ToolStripMenuItem
        wMenuItem = wMenuStrip.Items(wMenuStrip.Items.Count - 1)
        With wMenuItem
            ' Pixels of silver (192,192,192) in the loaded bitmap are drawn transparent.
            .ImageTransparentColor = Color.FromArgb(192, 192, 192)
            .Name = newName
            If newShortcut > 0 Then .ShortcutKeys = newShortcut
            ' CheckState is set last, so the item always starts unchecked.
            .Checked = True
            .CheckState = CheckState.Unchecked
        End With
        ' A non-empty group is upper-cased and stored both in Tag and in ToolMenuCheckedColl,
        ' which pairs the item with its group name.
        If newGruppoExcl <> "" Then
            ToolMenuCheckedColl.Add(New ToolMenuChecked(wMenuItem, UCase(newGruppoExcl)))
            wMenuItem.Tag = UCase(newGruppoExcl)
        End If
        MenuItemAdd = wMenuItem
    End Function

    ''' <summary>
    ''' Walks the items depth first. Each menu item's drop-down is released before its own image, so
    ''' images on every nesting level are disposed. Separators fail the TypeOf test and only have
    ''' their own Image checked.
    ''' </summary>
    Private Sub MenuImagesRelease(ByVal wItems As ToolStripItemCollection)
        For Each wItem As ToolStripItem In wItems
            If TypeOf wItem Is ToolStripMenuItem Then MenuImagesRelease(CType(wItem, ToolStripMenuItem).DropDownItems)
            If wItem.Image IsNot Nothing Then wItem.Image.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Adds a separator to the top-level strip with no check on the previous item, unlike
    ''' MenuDropSeparatorAdd.
    ''' </summary>
    Public Sub MenuSeparatorAdd(ByRef wMenuStrip As MenuStrip)
        wMenuStrip.Items.Add(New ToolStripSeparator)
    End Sub

    ''' <summary>
    ''' Works like MenuItemAdd but appends to the parent's drop-down. MenuMake uses it for submenu
    ''' headers, passing 0 and "" so they get no shortcut and no group.
    ''' </summary>
    Function MenuDropItemAdd(ByRef wParentItem As ToolStripMenuItem, ByVal newName As String, ByVal newText As String, ByVal newShortcut As Long, ByVal newTipo As String) As ToolStripMenuItem
        If IO.File.Exists(Settings.DirImages + newName + ".bmp") Then
            wParentItem.DropDownItems.Add(newText, Image.FromFile(Settings.DirImages + newName + ".bmp"), AddressOf MenuClick)
        Else
            wParentItem.DropDownItems.Add(newText, Nothing, AddressOf MenuClick)
        End If
        Dim wMenuItem As ToolStripMenuItem
        wMenuItem = wParentItem.DropDownItems(wParentItem.DropDownItems.Count - 1)
        With wMenuItem
            .ImageTransparentColor = Color.FromArgb(192, 192, 192)
            .Name = newName
            If newShortcut > 0 Then .ShortcutKeys = newShortcut
            .Checked = True
            .CheckState = CheckState.Unchecked
        End With
        If newTipo <> "" Then
            wMenuItem.Tag = UCase(newTipo)
            ToolMenuCheckedColl.Add(New ToolMenuChecked(wMenuItem, UCase(newTipo)))
        End If
        MenuDropItemAdd = wMenuItem
    End Function

    ''' <summary>
    ''' Separators are created with no Name, so an empty Name on the last drop-down item means a
    ''' separator is already there and no second one is added. For example, if every entry between
    ''' two separators is hidden, only one line remains. The last item is read directly, so the
    ''' parent needs at least one drop-down item when this is called.
    ''' </summary>
    Public Sub MenuDropSeparatorAdd(ByRef wParentItem As ToolStripMenuItem)
        If wParentItem.DropDownItems(wParentItem.DropDownItems.Count - 1).Name <> String.Empty Then wParentItem.DropDownItems.Add(New ToolStripSeparator)
    End Sub

    ''' <summary>
    ''' Returns Nothing without adding an item when the command is hidden, when it is not registered
    ''' (a message box names it), or when it is a recent-project slot with no stored project.
    ''' Otherwise the title, shortcut and group come from the FuncsAll entry, and the bitmap is
    ''' named after the command.
    ''' </summary>
    Function MenuDropFuncAdd(ByRef wParentItem As ToolStripMenuItem, ByVal newCmd As String) As ToolStripMenuItem
        Dim newTitolo As String
        Dim newImage As String
        Dim newShortcut As String
        Dim newGruppoExcl As String

        If Settings.GeneralToolsHide(newCmd) Then
            MenuDropFuncAdd = Nothing
            Exit Function
        End If
        ' The message lets a layout entry with no matching AddFunction call be noticed. The rest
        ' of the menu is still built.
        If Not FuncsAll.Contains(UCase(newCmd)) Then
            MsgBox(My.Resources.ErrorFunctionNotDefined + ": " + newCmd)
            MenuDropFuncAdd = Nothing
            Exit Function
        End If
        newImage = Settings.DirImages + newCmd + ".bmp"

        Dim wMenuFunc As ToolStripMenuItem

        ' Recent-project slots are recognised by their registered title, not by the command name.
        ' For a title "LOPRpreviousProject2", Mid from character 20 gives "2". The code then reads
        ' LastProject2 from the Interface settings and shows that stored text as the item's title.
        If Mid(FuncsAll(newCmd).titolo, 1, 19) = "LOPRpreviousProject" Then
            Dim ii As String
            ' The text after the 19-character prefix must be numeric for CInt.
            ii = CInt(Mid(FuncsAll(newCmd).titolo, 20))
            newTitolo = Trim(LoadSetting("Interface", "LastProject" & ii, ""))
            If newTitolo = "" Then
                MenuDropFuncAdd = Nothing
                Exit Function
            End If
        Else
            newTitolo = FuncsAll(newCmd).titolo
        End If
        ' newShortcut is a String here; the numeric comparison with 0 below converts it, so a
        ' stored 0 means no shortcut key.
        newShortcut = FuncsAll(newCmd).shortcut
        newGruppoExcl = FuncsAll(newCmd).gruppoexcl
        If IO.File.Exists(newImage) Then
            wParentItem.DropDownItems.Add(newTitolo, Image.FromFile(newImage), AddressOf MenuClick)
        Else
            wParentItem.DropDownItems.Add(newTitolo, Nothing, AddressOf MenuClick)
        End If
        ' The new item is read back as the last drop-down item. The Mono re-insertion below puts
        ' it back in that same last position, so menu order is unchanged.
        wMenuFunc = wParentItem.DropDownItems(wParentItem.DropDownItems.Count - 1)
        With wMenuFunc
            .ImageTransparentColor = Color.FromArgb(192, 192, 192)
            .Name = newCmd
            If newShortcut > 0 Then .ShortcutKeys = newShortcut
            .Checked = True
            .CheckState = CheckState.Unchecked
        End With
        ' Under Mono a shortcut set on an item already in its menu stays inert, so the item is put in again.
        If newShortcut > 0 Then wParentItem.DropDownItems.Remove(wMenuFunc) : wParentItem.DropDownItems.Add(wMenuFunc)
        ' The group text from FuncsAll goes into Tag and ToolMenuCheckedColl, pairing this item
        ' with its group.
        If newGruppoExcl <> "" Then
            wMenuFunc.Tag = newGruppoExcl
            ToolMenuCheckedColl.Add(New ToolMenuChecked(wMenuFunc, newGruppoExcl))
        End If
        MenuDropFuncAdd = wMenuFunc
    End Function

    ''' <summary>
    ''' Shared click handler for every item made in this module. sender is used late-bound, and its
    ''' Name carries the command passed to ExecuteFunction.
    ''' </summary>
    Private Sub MenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Submenu headers and top-level menus that have drop-down items only open their lists, so
        ' no command runs for them.
        If sender.HasDropDownItems Then Exit Sub
        Dim myCmd As String
        myCmd = UCase(sender.name)
        ' For recent-project slots, the item's Text is passed along. That Text is the value loaded
        ' from the LastProject setting in MenuDropFuncAdd.
        If Mid(myCmd, 1, 4) = "LOPR" Then
            Dim comando As String
            comando = sender.Text
            ExecuteFunction(sender.Name, comando)
        Else
            ' Builds a readable path by removing "&" mnemonic markers and prefixing up to two
            ' owner levels. For example, "&Select" in a "Select polygons" submenu under "&Edit"
            ' gives "Menu item: EDIT - SELECT POLYGONS - SELECT". An item directly under Edit
            ' gives "Menu item: EDIT - SELECT", because the top-level menu's own OwnerItem is
            ' Nothing.
            myCmd = UCase(Replace(sender.Text, "&", ""))
            If Not IsNothing(sender.OwnerItem) Then myCmd = UCase(Replace(sender.OwnerItem.Text, "&", "")) & " - " & myCmd
            If Not IsNothing(sender.OwnerItem.OwnerItem) Then myCmd = UCase(Replace(sender.OwnerItem.OwnerItem.Text, "&", "")) & " - " & myCmd
            myCmd = "Menu item: " & myCmd
            ExecuteFunction(sender.Name, myCmd)
        End If
    End Sub

    ''' <summary>
    ''' Creates a toolbar of type "ProjUtility" with its title from resources and a single tool,
    ''' GENEtoggleWinThemes. It is registered in ToolbarAll under "PROJUTILITY". The toolbar is used
    ''' late-bound through Object.
    ''' </summary>
    Public Sub DefineToolbar_ProjUtility()
        Dim wToolbar As Object
        Dim newTipo As Object
        newTipo = "ProjUtility"
        wToolbar = New ToolbarClass(newTipo, My.Resources.ActionProjectUtility)
        wToolbar.AddTool("GENEtoggleWinThemes")
        ToolbarAll.Add(wToolbar, UCase(newTipo))
    End Sub

End Module
