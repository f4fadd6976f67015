' Event handlers for the options form. Each handler stores a user choice through SaveSetting, then
' calls ApplyFromRegistry or LoadFromRegistry for the affected tab and, where needed, redraws or
' rebuilds the main window. The shared FlagLoadingOP flag is raised whenever the form sets its own
' controls, so change handlers that check it exit early instead of saving or rebuilding again. The
' Actions tab reorders or removes entries of the ToolbarUsed collection and rewrites the interface
' ini file to match it. The Legend tab keeps three legend-type boxes mutually exclusive, mirrors
' them into velmelinChangeSettings, and lists each theme's legends for the selected view.
Imports System.Drawing.Printing
Imports System.IO
Imports BralaRo.My.Resources

Imports quareLio
Imports BralaRo.GeoVIS
Imports BralaRo.VELMELIN
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Partial Public Class genOptions
    Inherits System.Windows.Forms.Form

#Region " Tab General "
    ''' <summary>
    ''' Shared handler for the three synchronisation radios. Each switch saves one of "No", "Center"
    ''' or "Full", applies the General tab, and refreshes the multi-viewer so the new mode shows at
    ''' once.
    ''' </summary>
    Private Sub SyncroCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioSyncroNo.CheckedChanged, radioSyncroFull.CheckedChanged, radioSyncroCenter.CheckedChanged
        ' CheckedChanged fires both for the radio being cleared and for the one being set. Only
        ' the newly checked radio gets past this line, so each switch saves and applies exactly
        ' once.
        If Not sender.Checked Then Exit Sub
        ' The value comes from the radios' state, not from sender. If neither No nor Center is
        ' checked, the saved value is "Full".
        If radioSyncroNo.Checked Then
            SaveSetting("Interface", "WindowsSyncro", "No")
        ElseIf radioSyncroCenter.Checked Then
            SaveSetting("Interface", "WindowsSyncro", "Center")
        Else
            SaveSetting("Interface", "WindowsSyncro", "Full")
        End If
        ApplyFromRegistry(Me.TabGeneral)
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub
    ''' <summary>
    ''' Opens the color dialog preset to the current swatch. On OK it stores the three channels as
    ''' separate settings.
    ''' </summary>
    Private Sub picSelectionColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picSelectionColor.Click
        ColorDialog1.Color = picSelectionColor.BackColor
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Str puts a leading space before non-negative numbers, so 255 is stored as " 255".
            ' LoadFromRegistry must read the values in that form.
            SaveSetting("Interface", "SelectionColorR", Str(ColorDialog1.Color.R))
            SaveSetting("Interface", "SelectionColorG", Str(ColorDialog1.Color.G))
            SaveSetting("Interface", "SelectionColorB", Str(ColorDialog1.Color.B))
            LoadFromRegistry(Me.TabGeneral)                      ' << per aggiornare picSelectionColor
            ApplyFromRegistry(Me.TabGeneral)
        End If
        ' The zoom redraw runs whether the dialog was confirmed or cancelled.
        MainForm.ShArcMF.DoCommandID(CMD_ZOOMREDRAW)
    End Sub
    ''' <summary>
    ''' Same single-fire pattern as SyncroCheckedChanged. Here the saved symbology is Transparent,
    ''' Outline or Fill, and Fill is the fallback when neither of the other two radios is checked.
    ''' </summary>
    Private Sub SelectionCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioOutline.CheckedChanged, radioTransparent.CheckedChanged, radioFill.CheckedChanged
        If Not sender.Checked Then Exit Sub
        If radioTransparent.Checked Then
            SaveSetting("Interface", "SelectionSymbology", "Transparent")
        ElseIf radioOutline.Checked Then
            SaveSetting("Interface", "SelectionSymbology", "Outline")
        Else
            SaveSetting("Interface", "SelectionSymbology", "Fill")
        End If
        ApplyFromRegistry(Me.TabGeneral)
        MainForm.ShArcMF.DoCommandID(CMD_ZOOMREDRAW)
    End Sub
    Private Sub sldOutlineSelSize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldOutlineSelSize.MouseUp
        ' I valori della registry sono molto semplici per semplificare il compito della funzione LoadFromRegistry
        ' La funzione ApplyFromRegistry legge invece lo slider per definire il valore da inserire in registry

        Select Case sldOutlineSelSize.Value
            ' Slider positions map to letters: 1 gives "S", 2 gives "M", and any other value, such
            ' as 3, gives "L".
            Case 1
                SaveSetting("Interface", "OutlineSelSize", "S")
            Case 2
                SaveSetting("Interface", "OutlineSelSize", "M")
            Case Else
                SaveSetting("Interface", "OutlineSelSize", "L")
        End Select
        ApplyFromRegistry(Me.TabGeneral)
    End Sub
    ''' <summary>
    ''' The rubber size is saved and applied only when the mouse is released, not on every step of a
    ''' drag.
    ''' </summary>
    Private Sub sldRubberSize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldRubberSize.MouseUp
        SaveSetting("Interface", "RubberSize", Str(sldRubberSize.Value))
        ApplyFromRegistry(Me.TabGeneral)
    End Sub
    ''' <summary>
    ''' While dragging, only the label is updated. Nothing is saved until the MouseUp handler runs.
    ''' </summary>
    Private Sub sldRubberSize_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles sldRubberSize.Scroll
        ' Trim$ drops the leading space that Str$ adds, so a value of 5 is shown as "( 5 )" after
        ' the menu text.
        lblRubberSize.Text = MenuToolsRubberSize & " ( " & Trim$(Str$(sldRubberSize.Value)) & " )"
    End Sub
    ''' <summary>
    ''' Sets the global selection-limit flag directly, with no stored setting. It is ignored while
    ''' the form is loading its controls.
    ''' </summary>
    Private Sub chkShowBoundWindow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowBoundWindow.CheckedChanged
        If FlagLoadingOP Then Exit Sub
        DichiarazioniGeoVIS.FlagShowSelectionLimit = sender.Checked
    End Sub
    Private Sub chkListGeneral_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles chkListGeneral.SelectedIndexChanged
    End Sub
#End Region
#Region " Tab Toolbar "
    ''' <summary>
    ''' Each toolbar checkbox stores "Show" or "Hide" under its own key and then rebuilds the whole
    ''' main toolstrip. The FlagLoadingOP check stops the rebuild when the box is set by code during
    ''' loading or reset.
    ''' </summary>
    Private Sub chkToolbarTable_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkToolbarTable.CheckedChanged
        If FlagLoadingOP Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        If sender.Checked Then
            SaveSetting("Interface", "ShowToolbarTable", "Show")
        Else
            SaveSetting("Interface", "ShowToolbarTable", "Hide")
        End If
        ' The toolstrip is rebuilt from scratch rather than toggled, so the wait cursor is shown
        ' for the duration.
        MainInterface.ToolstripMainMake(MainForm.ToolStripMain)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same Show/Hide and rebuild pattern as the table toolbar, for the clipboard group.
    ''' </summary>
    Private Sub chkToolbarClipboard_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkToolbarClipboard.CheckedChanged
        If FlagLoadingOP Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        If sender.Checked Then
            SaveSetting("Interface", "ShowToolbarClipboard", "Show")
        Else
            SaveSetting("Interface", "ShowToolbarClipboard", "Hide")
        End If
        MainInterface.ToolstripMainMake(MainForm.ToolStripMain)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same pattern, for the measure group.
    ''' </summary>
    Private Sub chkToolbarMeasure_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkToolbarMeasure.CheckedChanged
        If FlagLoadingOP Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        If sender.Checked Then
            SaveSetting("Interface", "ShowToolbarMeasure", "Show")
        Else
            SaveSetting("Interface", "ShowToolbarMeasure", "Hide")
        End If
        MainInterface.ToolstripMainMake(MainForm.ToolStripMain)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same pattern, for the VELMELIN settings group, stored under ShowToolbarVelmelinSettings.
    ''' </summary>
    Private Sub chkToolbarSettings_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkToolbarSettings.CheckedChanged
        If FlagLoadingOP Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        If sender.Checked Then
            SaveSetting("Interface", "ShowToolbarVelmelinSettings", "Show")
        Else
            SaveSetting("Interface", "ShowToolbarVelmelinSettings", "Hide")
        End If
        MainInterface.ToolstripMainMake(MainForm.ToolStripMain)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same pattern, for the multiple-windows group.
    ''' </summary>
    Private Sub chkToolbarWindows_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkToolbarWindows.CheckedChanged
        If FlagLoadingOP Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        If sender.Checked Then
            SaveSetting("Interface", "ShowToolbarMultipleWindows", "Show")
        Else
            SaveSetting("Interface", "ShowToolbarMultipleWindows", "Hide")
        End If
        MainInterface.ToolstripMainMake(MainForm.ToolStripMain)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same pattern, for the symbology-type group.
    ''' </summary>
    Private Sub chkToolbarSymbologyType_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkToolbarSymbologyType.CheckedChanged
        If FlagLoadingOP Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        If sender.Checked Then
            SaveSetting("Interface", "ShowToolbarSymbologyType", "Show")
        Else
            SaveSetting("Interface", "ShowToolbarSymbologyType", "Hide")
        End If
        MainInterface.ToolstripMainMake(MainForm.ToolStripMain)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Restores the toolbar defaults. The raised flag makes the checkbox handlers exit early, so
    ''' that loading the restored values does not save them again or rebuild the toolstrip once per
    ''' box.
    ''' </summary>
    Private Sub btResetToolbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btResetToolbar.Click
        FlagLoadingOP = True
        Cursor.Current = Cursors.WaitCursor
        ResetSettingsToDefault(TabMainToolbar, "")
        ' Here the settings are applied before the checkboxes are reloaded, while the Actions
        ' reset does the opposite order.
        ApplyFromRegistry(Me.TabMainToolbar)
        LoadFromRegistry(TabMainToolbar)
        Cursor.Current = Cursors.Default
        FlagLoadingOP = False
    End Sub
#End Region
#Region "Tab Actions"
    ''' <summary>
    ''' The move and delete buttons are enabled whenever any item is selected. The top, bottom and
    ''' last-item limits are checked later in the click handlers, which beep instead.
    ''' </summary>
    Private Sub lstActions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstActions.SelectedIndexChanged
        If lstActions.SelectedItems.Count < 1 Then
            btMoveUp.Enabled = False
            btMoveDown.Enabled = False
            btDel.Enabled = False
        Else
            btMoveUp.Enabled = True
            btMoveDown.Enabled = True
            btDel.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Restores the default action list, then reloads and applies it with FlagLoadingOP raised.
    ''' </summary>
    Private Sub btResetActionsTree_Click(sender As System.Object, e As System.EventArgs) Handles btResetActionsTree.Click
        FlagLoadingOP = True
        Cursor.Current = Cursors.WaitCursor
        ResetSettingsToDefault(TabActionsTree, "")
        LoadFromRegistry(TabActionsTree)
        ApplyFromRegistry(TabActionsTree)
        Cursor.Current = Cursors.Default
        FlagLoadingOP = False
    End Sub

    ''' <summary>
    ''' Moves the selected action one place up. Without a selection, or when it is already first,
    ''' the handler only beeps.
    ''' </summary>
    Private Sub btMoveUp_Click(sender As System.Object, e As System.EventArgs) Handles btMoveUp.Click
        If lstActions.SelectedItems.Count < 1 Then
            AudioUtilities.Beep()
            Exit Sub
        End If
        Dim idx As Integer
        idx = lstActions.SelectedIndices(0)
        If idx = 0 Then
            AudioUtilities.Beep()
            Exit Sub
        End If
        FlagLoadingOP = True
        Cursor.Current = Cursors.WaitCursor
        ' Swaps the entry with the one above it, both in ToolbarUsed and in the ini file.
        ActionsSwitch(idx, idx - 1)
        ' The list is rebuilt from the updated collection, so the selection is lost and has to be
        ' restored afterwards.
        LoadFromRegistry(Me.TabActionsTree)
        ApplyFromRegistry(Me.TabActionsTree)
        Cursor.Current = Cursors.Default
        FlagLoadingOP = False
        ' Reselects the moved item at its new position. For example, an item at index 3 is swapped
        ' with index 2, and index 2 is then selected.
        lstActions.Items(idx - 1).Selected = True
    End Sub

    ''' <summary>
    ''' Moves the selected action one place down. The last index beeps: with 5 items, index 4 cannot
    ''' move.
    ''' </summary>
    Private Sub btMoveDown_Click(sender As System.Object, e As System.EventArgs) Handles btMoveDown.Click
        If lstActions.SelectedItems.Count < 1 Then
            AudioUtilities.Beep()
            Exit Sub
        End If
        Dim idx As Integer
        idx = lstActions.SelectedIndices(0)
        If idx >= lstActions.Items.Count - 1 Then
            AudioUtilities.Beep()
            Exit Sub
        End If
        FlagLoadingOP = True
        Cursor.Current = Cursors.WaitCursor
        ' Swaps the entry with the one below it, then reloads and applies the list as in
        ' btMoveUp_Click.
        ActionsSwitch(idx, idx + 1)
        LoadFromRegistry(Me.TabActionsTree)
        ApplyFromRegistry(Me.TabActionsTree)
        Cursor.Current = Cursors.Default
        FlagLoadingOP = False
        ' Reselects the moved item, now one index lower in the list.
        lstActions.Items(idx + 1).Selected = True
    End Sub

    ''' <summary>
    ''' Deletes the selected action. Deleting is refused when only one item remains, so the list
    ''' cannot be emptied from here.
    ''' </summary>
    Private Sub btDel_Click(sender As System.Object, e As System.EventArgs) Handles btDel.Click
        If lstActions.SelectedItems.Count < 1 Then
            AudioUtilities.Beep()
            Exit Sub
        End If
        If lstActions.Items.Count < 2 Then
            AudioUtilities.Beep()
            Exit Sub
        End If
        Dim idx As Integer
        idx = lstActions.SelectedIndices(0)
        FlagLoadingOP = True
        Cursor.Current = Cursors.WaitCursor
        ActionsDelete(idx)
        LoadFromRegistry(Me.TabActionsTree)
        ApplyFromRegistry(Me.TabActionsTree)
        Cursor.Current = Cursors.Default
        FlagLoadingOP = False
        ' Called with Nothing to refresh the button states after the reload cleared the selection.
        lstActions_SelectedIndexChanged(Nothing, Nothing)
    End Sub

#Region "ActionsTree: spostamento"
    '''''''''''''''''''''''''''''''''''''''''''''''''
    ' Switch
    '''''''''''''''''''''''''''''''''''''''''''''''''
    '
    ' Permette lo switch delle posizioni nella ToolbarUsed()
    ' Riscrive nel file ini e modifica la struttura dati
    '
    Friend Function ActionsSwitch(ByVal PosFrom As Integer, ByVal PosTo As Integer) As Boolean
        ' Swaps two actions by position. The entries are found in ToolbarUsed by comparing each
        ' Titolo with the list item's text, so that text must match the titles. If two entries
        ' share a title, the later one is taken.
        Dim tmpToolbar As New Collection, fs As StreamWriter, sTmp As ToolbarClass
        Dim FromActionResult As ToolbarClass = Nothing
        Dim ToActionResult As ToolbarClass = Nothing
        ActionsSwitch = False
        ' Cercare nella toll bar usate i due elementi
        For Each sTmp In ToolbarUsed
            If sTmp.Titolo = lstActions.Items(PosFrom).Text Then FromActionResult = sTmp
            If sTmp.Titolo = lstActions.Items(PosTo).Text Then ToActionResult = sTmp
        Next
        ' If either title is not found, the function returns False and the file and collection
        ' stay unchanged.
        If FromActionResult Is Nothing Or ToActionResult Is Nothing Then Exit Function
        ' Riscrive nel file tenendo conto dello switch
        fs = New StreamWriter(DichiarazioniGeoVIS.Settings.AppInterfaceIniFile, False)
        ' The ini file was opened with append set to False, so it is rewritten completely. It gets
        ' one line per entry, "ACTION" plus 24 spaces plus Nome, in the new order. For example,
        ' A,B,C with a switch of positions 0 and 1 becomes B,A,C.
        For Each sTmp In ToolbarUsed
            If sTmp.Titolo = FromActionResult.Titolo Then
                tmpToolbar.Add(ToActionResult)
                fs.WriteLine("ACTION" & Space(24) & ToActionResult.Nome)
            ElseIf sTmp.Titolo = ToActionResult.Titolo Then
                tmpToolbar.Add(FromActionResult)
                fs.WriteLine("ACTION" & Space(24) & FromActionResult.Nome)
            Else
                tmpToolbar.Add(sTmp)
                fs.WriteLine("ACTION" & Space(24) & sTmp.Nome)
            End If
        Next
        ' The file is closed before the collection is replaced, so the in-memory order changes
        ' only after the whole file has been written.
        fs.Close()
        ' The rebuilt collection replaces ToolbarUsed, and the list is later reloaded from it.
        ToolbarUsed = tmpToolbar
        ActionsSwitch = True
    End Function
    '''''''''''''''''''''''''''''''''''''''''''''''''
    ' Delete
    '''''''''''''''''''''''''''''''''''''''''''''''''
    '
    ' Permette il DELETE sulla ToolbarUsed()
    ' Riscrive nel file ini e modifica la struttura dati
    '
    Friend Function ActionsDelete(ByVal Pos As Integer) As Boolean
        ' Removes the action at list position Pos. As in ActionsSwitch, it is found by matching
        ' Titolo against the item's text.
        Dim tmpToolbar As New Collection, fs As StreamWriter, sTmp As ToolbarClass
        Dim ActionResult As ToolbarClass = Nothing
        ActionsDelete = False
        ' Cercare nella toll bar usate l'elemento
        For Each sTmp In ToolbarUsed
            If sTmp.Titolo = lstActions.Items(Pos).Text Then ActionResult = sTmp
        Next
        ' If no title matches, the function returns False and nothing is written.
        If ActionResult Is Nothing Then Exit Function
        ' Riscrive nel file escludendo l'elemento
        fs = New StreamWriter(DichiarazioniGeoVIS.Settings.AppInterfaceIniFile, False)
        ' The ini file is rewritten without the matched entry. Every entry whose Titolo equals the
        ' matched one is left out, not just the first.
        For Each sTmp In ToolbarUsed
            If sTmp.Titolo = ActionResult.Titolo Then
                ' Non scriverla nè aggiungerla
            Else
                fs.WriteLine("ACTION" & Space(24) & sTmp.Nome)
                tmpToolbar.Add(sTmp)
            End If
        Next
        fs.Close()
        ToolbarUsed = tmpToolbar
        ' The Actions list is reloaded here, and btDel_Click reloads and applies it again after
        ' this returns.
        LoadFromRegistry(TabActionsTree)
        ActionsDelete = True
    End Function
#End Region
#End Region
#Region " Tab Legend "
    ''' <summary>
    ''' Keeps the three legend-type boxes acting as one choice. Each box's Tag remembers which one
    ''' was last selected.
    ''' </summary>
    Private Sub LegendCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkStandardSingle.CheckedChanged, chkVelmelinSingle.CheckedChanged, chkVelmelinMultiple.CheckedChanged
        If FlagLoadingOP Then Exit Sub
        ' If the user clears the only checked box, the box whose Tag is True is checked again
        ' under the flag. This way one type always stays selected.
        If chkStandardSingle.Checked = False And chkVelmelinSingle.Checked = False And chkVelmelinMultiple.Checked = False Then
            FlagLoadingOP = True
            If CBool(chkStandardSingle.Tag) Then chkStandardSingle.Checked = True
            If CBool(chkVelmelinSingle.Tag) Then chkVelmelinSingle.Checked = True
            If CBool(chkVelmelinMultiple.Tag) Then chkVelmelinMultiple.Checked = True
            FlagLoadingOP = False
            Exit Sub
        End If
        ' After the guard above, an unchecking event comes from a box that is not the last one
        ' left. Only the box just checked goes on to change the type.
        If Not sender.checked Then Exit Sub

        ' All boxes and Tags are cleared under the flag, and the Select below checks the sender
        ' again and marks its Tag.
        FlagLoadingOP = True
        chkStandardSingle.Checked = False
        chkVelmelinSingle.Checked = False
        chkVelmelinMultiple.Checked = False
        chkStandardSingle.Tag = False
        chkVelmelinSingle.Tag = False
        chkVelmelinMultiple.Tag = False

        ' The type is chosen by the control's Name, so these strings must match the designer
        ' names.
        Select Case sender.Name
            Case "chkStandardSingle"
                chkStandardSingle.Checked = True
                Try
                    ''''''''''''''''
                    ' FORM VELMELIN SETTINGS MUST BE CHANGED: WORKAROUND
                    ' Set flag su LoadingCS = TRUE
                    ' Caricare le modifiche nella form prima del ShowDialog
                    ' Settare il flag su false
                    ' ShowDialog
                    ' Il flag serve a disabilitare il controllo semantico velmelinChangeSettings.SetTypeSingle(), velmelinChangeSettings.SetTypeMultiple(), quando eseguono il checkedchanged
                    My.Forms.velmelinChangeSettings.FlagLoadingCS = True
                    My.Forms.velmelinChangeSettings.chkStandardSingle.Checked = True
                    My.Forms.velmelinChangeSettings.chkVelmelinSingle.Checked = False
                    My.Forms.velmelinChangeSettings.chkVelmelinMultiple.Checked = False
                    My.Forms.velmelinChangeSettings.FlagLoadingCS = False
                Catch ex As Exception
                End Try
                ' The Standard type only syncs the other form's boxes; no legend file is loaded
                ' for it.
                chkStandardSingle.Tag = True
            Case "chkVelmelinSingle"
                ' The warning appears only when leaving the StandardSingle type for an VELMELIN type.
                If VELMELINCurLegendType = VELMELINLegendType.StandardSingle Then MsgBox(My.Resources.ErrorDefaultVelmelinWillBeLoaded)
                chkVelmelinSingle.Checked = True
                Try
                    ' FlagLoadingCS keeps velmelinChangeSettings from running its own type-change
                    ' logic while its boxes are set to match this form. Any failure there is
                    ' swallowed, so the legend below still loads.
                    My.Forms.velmelinChangeSettings.FlagLoadingCS = True
                    My.Forms.velmelinChangeSettings.chkStandardSingle.Checked = False
                    My.Forms.velmelinChangeSettings.chkVelmelinSingle.Checked = True
                    My.Forms.velmelinChangeSettings.chkVelmelinMultiple.Checked = False
                    My.Forms.velmelinChangeSettings.FlagLoadingCS = False
                Catch ex As Exception
                End Try
                ' Loads the main layer's polygon legend as the VELMELIN single type.
                LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, VELMELINLegendType.VelmelinSingle, "")
                chkVelmelinSingle.Tag = True
            Case "chkVelmelinMultiple"
                ' Same warning rule as for the single type: it appears only when leaving
                ' StandardSingle.
                If VELMELINCurLegendType = VELMELINLegendType.StandardSingle Then MsgBox(My.Resources.ErrorDefaultVelmelinWillBeLoaded)
                chkVelmelinMultiple.Checked = True
                ' Same FlagLoadingCS guard as above, with only the multiple-type box checked in
                ' the other form.
                Try
                    My.Forms.velmelinChangeSettings.FlagLoadingCS = True
                    My.Forms.velmelinChangeSettings.chkStandardSingle.Checked = False
                    My.Forms.velmelinChangeSettings.chkVelmelinSingle.Checked = False
                    My.Forms.velmelinChangeSettings.chkVelmelinMultiple.Checked = True
                    My.Forms.velmelinChangeSettings.FlagLoadingCS = False
                Catch ex As Exception
                End Try
                ' Loads the main layer's polygon legend as the VELMELIN multiple type.
                LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, VELMELINLegendType.VelmelinMultiple, "")
                chkVelmelinMultiple.Tag = True
        End Select
        ' Re-runs the list builder for whichever view is checked, so the Legend column shows the
        ' newly loaded legend. Only the checked radio passes the handler's own guard.
        If Me.radioView0.Checked Then Me.radioView_CheckedChanged(radioView0, New System.EventArgs)
        If Me.radioView1.Checked Then Me.radioView_CheckedChanged(radioView1, New System.EventArgs)
        If Me.radioView2.Checked Then Me.radioView_CheckedChanged(radioView2, New System.EventArgs)
        If Me.radioView3.Checked Then Me.radioView_CheckedChanged(radioView3, New System.EventArgs)
        ' The viewer is refreshed before the flag is lowered.
        MainForm.ShArcMultiViewerMain.Refresh()
        FlagLoadingOP = False
    End Sub
    ''' <summary>
    ''' Rebuilds the legend list for the checked view. It adds one row per geometry kind a theme
    ''' contains, so a theme with points and polygons gives two rows, each showing "default" or the
    ''' legend path.
    ''' </summary>
    Private Sub radioView_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioView3.CheckedChanged, radioView2.CheckedChanged, radioView1.CheckedChanged, radioView0.CheckedChanged
        Dim Item As ListViewItem
        Dim i As Integer
        Dim idxView As Integer

        ' Skips the event raised for the radio being unchecked.
        If sender.Checked = False Then Exit Sub
        ' The view index is taken from the radios' state. Because sender is checked, exactly one
        ' of them sets idxView.
        If radioView0.Checked Then idxView = 0
        If radioView1.Checked Then idxView = 1
        If radioView2.Checked Then idxView = 2
        If radioView3.Checked Then idxView = 3
        ' Clear removes the columns as well as the items, so the three columns are added again
        ' each time.
        Me.lvLegendSettings.Clear()
        lvLegendSettings.View = View.Details
        lvLegendSettings.Columns.Clear()
        lvLegendSettings.Columns.Add("Name")
        lvLegendSettings.Columns.Add("Type")
        lvLegendSettings.Columns.Add("Legend")

        Dim name As String
        ' Themes are numbered from 1 to CountThemes.
        For i = 1 To Settings.GeneralThemes.CountThemes()
            name = Settings.GeneralThemes.ItemName(i)
            ' A theme gets a points row only if it has at least one point.
            If Theme.ThemeNumPoints(ThemeType.Other, name) > 0 Then
                Item = Me.lvLegendSettings.Items.Add(name)
                Item.SubItems.Add(My.Resources.InfoPOINTS)
                If MainForm.ShArcMultiViewerMain(idxView).Item(name).LegendPointIsDefault Then
                    Item.SubItems.Add(My.Resources.InfoDEFAULT)
                Else
                    Item.SubItems.Add(MainForm.ShArcMultiViewerMain(idxView).Item(name).LegendPointPath)
                End If
            End If
            If Theme.ThemeNumArcs(ThemeType.Other, name) > 0 Then
                Item = Me.lvLegendSettings.Items.Add(name)
                Item.SubItems.Add(My.Resources.InfoARCS)
                If MainForm.ShArcMultiViewerMain(idxView).Item(name).LegendArcIsDefault Then
                    Item.SubItems.Add(My.Resources.InfoDEFAULT)
                Else
                    Item.SubItems.Add(MainForm.ShArcMultiViewerMain(idxView).Item(name).LegendArcPath)
                End If
            End If
            If Theme.ThemeNumPolygons(ThemeType.Other, name) > 0 Then
                Item = Me.lvLegendSettings.Items.Add(name)
                Item.SubItems.Add(My.Resources.InfoPOLYGONS)
                ' Polygons show the default label whenever VELMELIN is not set for this view, whatever
                ' the layer's own flag says.
                If MainForm.ShArcMultiViewerMain(idxView).Item(name).LegendPolygonIsDefault Or Not Pro.VELMELIN.IsSet(idxView) Then
                    Item.SubItems.Add(My.Resources.InfoDEFAULT)
                Else
                    Item.SubItems.Add(MainForm.ShArcMultiViewerMain(idxView).Item(name).LegendPolygonPath)
                End If
            End If
        Next
        ' Each column is resized to its content after the rows are filled.
        Me.lvLegendSettings.Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        Me.lvLegendSettings.Columns(1).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        Me.lvLegendSettings.Columns(2).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
    End Sub
    ''' <summary>
    ''' Resets all legend settings. It applies and reloads with Nothing instead of a single tab
    ''' page, unlike the other reset buttons.
    ''' </summary>
    Private Sub btResetLegend_Click(sender As System.Object, e As System.EventArgs) Handles btResetLegend.Click
        FlagLoadingOP = True
        Cursor.Current = Cursors.WaitCursor
        ResetSettingsToDefault(TabLegends, "")
        ApplyFromRegistry(Nothing)
        Cursor.Current = Cursors.WaitCursor
        LoadFromRegistry(Nothing)
        Cursor.Current = Cursors.Default
        FlagLoadingOP = False
    End Sub

    ''' <summary>
    ''' Resets the legend settings of the checked view only, passing its index "0" to "3" as text.
    ''' </summary>
    Private Sub btResetLegendTheme_Click(sender As System.Object, e As System.EventArgs) Handles btResetLegendTheme.Click
        FlagLoadingOP = True
        Cursor.Current = Cursors.WaitCursor
        If radioView0.Checked Then ResetSettingsToDefault(TabLegends, "0")
        If radioView1.Checked Then ResetSettingsToDefault(TabLegends, "1")
        If radioView2.Checked Then ResetSettingsToDefault(TabLegends, "2")
        If radioView3.Checked Then ResetSettingsToDefault(TabLegends, "3")
        Cursor.Current = Cursors.Default
        FlagLoadingOP = False
    End Sub
#End Region
#Region " Tab Specific "
    ''' <summary>
    ''' The Dot2SegSingle value is saved and the Specific tab applied only when the slider is
    ''' released.
    ''' </summary>
    Private Sub sldMinSingle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldMinSingle.MouseUp
        SaveSetting("Interface", "Dot2SegSingle", Str(sldMinSingle.Value))
        ApplyFromRegistry(Me.TabSpecific)
    End Sub
#End Region

End Class
