' Builds and drives the options dialog, whose tabs cover general display settings, toolbars, the
' actions tree, legends, specific tools and advanced tools. Each control handler writes its value
' with SaveSetting under the "Interface" section and then pushes the change to the main viewer at
' once, either through a property or through a TNLexecute command string. The shared FlagLoadingOP
' flag must stay True while controls are filled in code, because the handlers exit early when it
' is set and would otherwise save the values being loaded. LoadFromRegistry and ApplyFromRegistry
' take a tab page to limit their work, or Nothing.
Imports System.IO
Partial Public Class genOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the wait cursor and restores the earlier one afterwards. With ForceOverwrite, it
    ''' deletes the interface ini file before ApplyFromRegistry runs on the actions tree tab.
    ''' FlagLoadingOP is held True for the whole run. If an exception is thrown, the flag and the
    ''' cursor are left as they were set here.
    ''' </summary>
    Public Function CreateActionsTree(Optional ByVal ForceOverwrite As Boolean = False) As Boolean


        CreateActionsTree = False
        'reset cursor 
        Dim previousCurs As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
        FlagLoadingOP = True


        Cursor.Current = Cursors.WaitCursor

        If ForceOverwrite And File.Exists(Settings.AppInterfaceIniFile) Then File.Delete(Settings.AppInterfaceIniFile)
        ApplyFromRegistry(TabActionsTree)

        Cursor.Current = previousCurs
        FlagLoadingOP = False
        CreateActionsTree = True

    End Function


    ''' <summary>
    ''' FlagLoadingOP ends up True before InitializeComponent, so change events raised while the
    ''' designer sets control values are ignored. It stays True until genOptions_Load clears it at
    ''' the end.
    ''' </summary>
    Public Sub New()
        FlagLoadingOP = False
        FlagLoadingOP = True
        InitializeComponent()

    End Sub

    Private Sub genOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The form's window handle is registered here, and genOptions_FormClosed unregisters the
        ' same handle with GOOGLE_RESET_OWNER. The two calls must stay paired.
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Handle.ToString)
        Icon = Settings.AppIcon

        '-----------------------------------------------------
        ' fa in modo che il form non scateni gli eventi
        '-----------------------------------------------------
        FlagLoadingOP = True
        ' Removing "&" drops the menu mnemonic marker, so a menu caption can be reused as plain
        ' text.
        Me.Text = Replace(My.Resources.MenuToolsOptions, "&", "")
        btReset.Text = My.Resources.ButtonResetAll
        btCancel.Text = My.Resources.ButtonClose


        '-----------------------------------
        ' TAB GENERALE
        '-----------------------------------
        TabGeneral.Text = My.Resources.MenuToolsGeneralSettings

        grpEnvironment.Text = My.Resources.InfoWorkEnvironment
        lblShowBars.Text = My.Resources.MenuToolsShowCrossBars
        lblShowTooltips.Text = My.Resources.MenuToolsShowTooltipsAllWindows
        lblShowTooltipsRaster.Text = My.Resources.MenuToolsShowTooltipsRaster
        lblBackColor.Text = My.Resources.MenuToolsBackgroundColor
        lblWinAlpha.Text = My.Resources.MenuToolsWindowsAlpha

        grpWindowSyncro.Text = My.Resources.ToolWindowSyncronizeMultipleWindows
        radioSyncroNo.Text = My.Resources.ToolWindowSyncronizeNo
        radioSyncroCenter.Text = My.Resources.ToolWindowSyncronizeCenter
        radioSyncroFull.Text = My.Resources.ToolWindowSyncronizeFull

        grpSelection.Text = My.Resources.InfoSelection
        lblSelectionColor.Text = My.Resources.MenuToolsSelectionColor
        lblRubberSize.Text = My.Resources.MenuToolsRubberSize
        lblShowBoundWindow.Text = My.Resources.ToolBoundShowWin
        radioFill.Text = My.Resources.MenuToolsSelectionFilled
        radioTransparent.Text = My.Resources.MenuToolsSelectionTransparent
        radioOutline.Text = My.Resources.MenuToolsSelectionOutline
        lblSelSize.Text = My.Resources.InfoSize

        '-----------------------------------
        ' TAB TOOLBAR
        '-----------------------------------
        TabMainToolbar.Text = Replace(My.Resources.MenuToolsMainToolbar, "&", "")
        btResetToolbar.Text = My.Resources.ButtonResetToolbar
        chkToolbarTable.Text = Replace(My.Resources.MenuToolbarTable, "&", "")
        chkToolbarClipboard.Text = Replace(My.Resources.MenuToolbarClipboard, "&", "")
        chkToolbarMeasure.Text = Replace(My.Resources.MenuToolbarMeasure, "&", "")
        chkToolbarWindows.Text = Replace(My.Resources.MenuToolbarWindows, "&", "")
        chkToolbarSettings.Text = Replace(My.Resources.MenuToolbarSettings, "&", "")
        chkToolbarSymbologyType.Text = Replace(My.Resources.MenuToolbarSymbologyType, "&", "")

        '-----------------------------------
        ' TAB SELEZIONE DIGITALIZZAZONE
        '-----------------------------------
        TabActionsTree.Text = Replace(My.Resources.MenuToolsActionsTree, "&", "")
        lblActionsTree.Text = Replace(My.Resources.MenuToolsActionsTree, "&", "")
        LoadFromRegistry(TabActionsTree)
        ' Selecting item 0 needs LoadFromRegistry to have put at least one action in lstActions.
        ' An empty list makes this index out of range.
        lstActions.Items(0).Selected = True
        btMoveUp.Text = My.Resources.ButtonMoveUp
        btMoveDown.Text = My.Resources.ButtonMoveDown
        btDel.Text = My.Resources.ButtonDelete
        btResetActionsTree.Text = My.Resources.ButtonResetActionsTree

        '-----------------------------------
        ' TAB LEGENDA
        '-----------------------------------
        TabLegends.Text = My.Resources.InfoMultipleLegends
        lblStandardSingle.Text = My.Resources.InfoLegendStandardSingle
        lblVelmelinSingle.Text = My.Resources.InfoLegendVelmelinSingle
        lblVelmelinMultiple.Text = My.Resources.InfoLegendVelmelinMultiple
        ' Each False-then-True pair makes CheckedChanged fire even when that button was already
        ' checked. An index outside 0 to 3 leaves all four radios unchanged.
        Select Case MainForm.ShArcMultiViewerMain.ActiveView.Index
            Case 0
                radioView0.Checked = False
                radioView0.Checked = True
            Case 1
                radioView1.Checked = False
                radioView1.Checked = True
            Case 2
                radioView2.Checked = False
                radioView2.Checked = True
            Case 3
                radioView3.Checked = False
                radioView3.Checked = True
        End Select
        radioView0.Text = My.Resources.InfoView0
        radioView1.Text = My.Resources.InfoView1
        radioView2.Text = My.Resources.InfoView2
        radioView3.Text = My.Resources.InfoView3
        btResetLegendTheme.Text = My.Resources.ButtonResetLegendView
        btResetLegend.Text = My.Resources.ButtonResetLegend

        '--------------------------------
        ' TAB OPZIONI SPECIFICA
        '--------------------------------
        TabSpecific.Text = My.Resources.MenuToolsSpecificToolsSettings
        grDot2Pol.Text = My.Resources.MenuToolsDot2SegSettings
        ' The label shows the stored threshold in parentheses, so a stored " 5" gives "text ( 5
        ' )". Trim$ removes the space that Str puts in front of positive numbers.
        lblDot2SegSingle.Text = My.Resources.MenuToolsDot2SegMinSingle & " ( " & Trim$(LoadSetting("Interface", "Dot2SegSingle", Dot2SegSingleDefault)) & " )"
        lblDot2SegMixed.Text = My.Resources.MenuToolsDot2SegMinMixed & " ( " & Trim$(LoadSetting("Interface", "Dot2SegMixed", Dot2SegMixedDefault)) & " )"


        '--------------------------------
        ' TAB STRUMENTI AVANATI
        '--------------------------------
        grpAdvancedTools.Text = My.Resources.ToolAdvancedTools
        lblVelmelinShowWinTools.Text = My.Resources.ButtonVelmelinShowWinTools
        lblVelmelinAllowSymbEditing.Text = My.Resources.ButtonVelmelinAllowSymbEditing
        lblAllowNormalSymbEditWhenVelmelinIsSet.Text = My.Resources.ButtonAllowNormalSymbEditWhenVelmelinIsSet

        ' In the FRA interface the three VELMELIN options are shown but cannot be changed.
        If Settings.AppInterface = InterfaceType.FRA Then
            lblVelmelinShowWinTools.Enabled = False
            chkVelmelinShowWinTools.Enabled = False
            lblVelmelinAllowSymbEditing.Enabled = False
            chkVelmelinAllowSymbEditing.Enabled = False
            lblAllowNormalSymbEditWhenVelmelinIsSet.Enabled = False
            chkAllowNormalSymbEditWhenVelmelinIsSet.Enabled = False
        Else
            lblVelmelinShowWinTools.Enabled = True
            chkVelmelinShowWinTools.Enabled = True
            lblVelmelinAllowSymbEditing.Enabled = True
            chkVelmelinAllowSymbEditing.Enabled = True
            lblAllowNormalSymbEditWhenVelmelinIsSet.Enabled = True
            chkAllowNormalSymbEditWhenVelmelinIsSet.Enabled = True
        End If
        '---------------------------------------------------------------------------------------
        ' all'avvio, carica le informazioni salvate nel registro
        '---------------------------------------------------------------------------------------
        LoadFromRegistry(Nothing)
        ' Str writes the index with a leading space, and Val reads it back. For example, " 2"
        ' gives 2, and a missing key falls back to "0", the first tab.
        TabControl1.SelectedIndex = Val(LoadSetting("Interface", "OptionsTab", "0"))
        '---------------------------------------------
        ' fine
        '---------------------------------------------
        FlagLoadingOP = False
    End Sub


    ''' <summary>
    ''' Releases the owner handle registered in genOptions_Load and runs the base function
    ''' IACTdigitstop when the dialog closes.
    ''' </summary>
    Private Sub genOptions_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Handle.ToString)
        ExecuteFunction_Base("IACTdigitstop")
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Stores the index through Str, so tab 1 is saved as " 1", which is read back by Val in
        ' genOptions_Load.
        SaveSetting("Interface", "OptionsTab", Str(TabControl1.SelectedIndex))
    End Sub



    ''' <summary>
    ''' The order matters here: defaults are written first, then applied to the application, then
    ''' read back into the controls. FlagLoadingOP stays True throughout, so control changes made
    ''' during the reload do not save values again. The cursor ends at Default, not at whatever
    ''' cursor was showing before.
    ''' </summary>
    Private Sub btReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReset.Click

        FlagLoadingOP = True

        '----------------------------------------------------
        ' salva i valori originali nel registro
        '----------------------------------------------------
        Cursor.Current = Cursors.WaitCursor

        ResetSettingsToDefault(Nothing, "")

        ApplyFromRegistry(Nothing)

        '----------------------------------------------------
        ' carica le informazioni nel form
        '----------------------------------------------------
        Cursor.Current = Cursors.WaitCursor
        LoadFromRegistry(Nothing)

        Cursor.Current = Cursors.Default

        FlagLoadingOP = False
    End Sub


    '----------------------------------------------------------------------------------
    ' aggiunta gestione funzioni di base 
    ' INTERFACCIA GENERALE
    '----------------------------------------------------------------------------------
    Private Sub chkShowBars_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowBars.CheckedChanged

        ' Skips both saving and applying while values are being filled in code.
        If FlagLoadingOP Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        ' sender is typed Object, so .Checked is resolved at run time. This handler therefore
        ' works only for controls that expose a Checked property.
        If sender.Checked Then
            ' The setting is stored as the words "Show" or "Hide", not as a Boolean.
            SaveSetting("Interface", "ShowCrossBars", "Show")
        Else
            SaveSetting("Interface", "ShowCrossBars", "Hide")
        End If
        MainForm.ShArcMultiViewerMain.ShowBars = sender.Checked
        Cursor.Current = Cursors.Default
    End Sub


    Private Sub chkShowTooltips_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowTooltips.CheckedChanged

        If FlagLoadingOP Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        If sender.Checked Then
            SaveSetting("Interface", "ShowTooltipsAllWindows", "Show")
        Else
            SaveSetting("Interface", "ShowTooltipsAllWindows", "Hide")
        End If
        MainForm.ShArcMultiViewerMain.ShowTooltip = sender.Checked
        Cursor.Current = Cursors.Default
    End Sub


    Private Sub chkShowTooltipsRaster_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowTooltipsRaster.CheckedChanged

        If FlagLoadingOP Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        If sender.Checked Then
            SaveSetting("Interface", "ShowTooltipsRaster", "Show")
            ' Raster tooltips are switched with a command string sent to the map control, not
            ' through a viewer property as the other tooltip option is.
            MainForm.ShArcMF.TNLexecute("TOOLTIP_ON_RASTER YES")
        Else
            SaveSetting("Interface", "ShowTooltipsRaster", "Hide")
            MainForm.ShArcMF.TNLexecute("TOOLTIP_ON_RASTER NO")
        End If
        Cursor.Current = Cursors.Default
    End Sub


    Private Sub picBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBackColor.Click
        ' The dialog opens on the current swatch colour. If the user cancels, nothing is saved.
        ColorDialog1.Color = picBackColor.BackColor
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Each channel is saved as its own key through Str. For example, red 255 is stored as
            ' " 255".
            SaveSetting("Interface", "BackColorR", Str(ColorDialog1.Color.R))
            SaveSetting("Interface", "BackColorG", Str(ColorDialog1.Color.G))
            SaveSetting("Interface", "BackColorB", Str(ColorDialog1.Color.B))
            ' The General tab is reloaded and reapplied so that the swatch and the application
            ' pick up the new colour.
            LoadFromRegistry(TabGeneral)
            ApplyFromRegistry(TabGeneral)
        End If
        ' The redraw runs whether or not the dialog was confirmed.
        MainForm.ShArcMF.DoCommandID(CMD_ZOOMREDRAW)
    End Sub


    Private Sub sldWinAlpha_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldWinAlpha.MouseDown
        ' The "Test" tag marks that the mouse is held on the slider, which makes the Scroll
        ' handler preview the transparency live.
        sldWinAlpha.Tag = "Test" ' con il tag flag il test sulla trasparenza
        ' The slider value is a percentage. For example, 75 gives an opacity of 0.75.
        Opacity = sldWinAlpha.Value / 100
    End Sub

    Private Sub sldWinAlpha_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldWinAlpha.MouseUp
        ' Clearing the tag ends the preview, and the form returns to full opacity.
        sldWinAlpha.Tag = String.Empty
        Opacity = 1
    End Sub

    Private Sub sldWinAlpha_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles sldWinAlpha.Scroll
        If FlagLoadingOP Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' Keyboard scrolling leaves the tag empty, so the value is saved without changing the
        ' form's opacity.
        If sldWinAlpha.Tag = "Test" Then
            Opacity = sldWinAlpha.Value / 100
        End If
        ' The value is saved on every scroll step, not only when the mouse is released.
        SaveSetting("Interface", "WindowsAlpha", sldWinAlpha.Value)
        Cursor.Current = Cursors.Default
    End Sub

End Class
