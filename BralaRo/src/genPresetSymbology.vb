' Lets the user pick, save, delete and apply polygon symbology presets for the current theme, in
' two trees: base presets and overlay presets. ResetLists builds both trees from fixed application
' entries and from the .sho files in Settings.DirSupport, sorted by file-name prefix, and puts
' each file path in its node's Tag. The new, delete and apply handlers read the selected node and
' its parent's Tag, then save or load legends through TNLexecute, rename files, or run MadCat
' functions. Load registers the form's handle with a GOOGLE_SET_OWNER command and FormClosed sends
' the matching reset. Closing is refused until btClose is pressed.
Imports System.IO
Imports QUARELIO.AudioUtilities

Imports BralaRo.GeoVIS
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.VELMELIN

Public Class genPresetSymbology
    Inherits System.Windows.Forms.Form

#Region " declaration "
    ''' <summary>
    ''' Load resets this to False, so each showing of the form starts locked until btClose is
    ''' pressed.
    ''' </summary>
    Friend CanClose As Boolean
#End Region

#Region " forms "

    ''' <summary>
    ''' Pairs with the GOOGLE_SET_OWNER command in Load and uses the same handle value, then redraws
    ''' the main viewer so applied legends show.
    ''' </summary>
    Private Sub genPresetSymbology_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        My.Forms.MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CInt(Me.Handle))
        My.Forms.MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    ''' <summary>
    ''' Only btClose sets CanClose, so other attempts to close are refused while it is False, except
    ''' when the owner closes, the application exits or Windows shuts down.
    ''' </summary>
    Private Sub genPresetSymbology_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.FormOwnerClosing Or e.CloseReason = CloseReason.ApplicationExitCall Or _
            e.CloseReason = CloseReason.WindowsShutDown Then Return
        e.Cancel = Not Me.CanClose
    End Sub

    Private Sub genPresetSymbology_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sent before any control is set up; FormClosed sends the matching GOOGLE_RESET_OWNER
        ' command.
        My.Forms.MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CInt(Me.Handle))

        Me.Icon = Settings.AppIcon
        Me.Text = My.Resources.InfoSymbPreset

        Me.lblSymbology.Text = My.Resources.InfoSymbBasePresets
        Me.lblOverSymbology.Text = My.Resources.InfoSymbOverPreset
        Me.btNewPreset.Text = My.Resources.ButtonNewPreset
        Me.btDelPreset.Text = My.Resources.ButtonDelPreset
        Me.btApplyPreset.Text = My.Resources.ButtonApplyPreset
        Me.btNewOverPreset.Text = My.Resources.ButtonNewPreset
        Me.btDelOverPreset.Text = My.Resources.ButtonDelPreset
        Me.btApplyOverPreset.Text = My.Resources.ButtonApplyPreset
        Me.btClose.Text = My.Resources.ButtonClose
        Me.chkUseAdditionalSymbology.Text = My.Resources.InfoUsedditionalSymbology

        ' The trees are built before the checkbox is set, because a change to Checked below can
        ' fire chkUseAdditionalSymbology_CheckedChanged.
        ResetLists()

        ' The overlay switch is only usable on the main layer. Assigning Checked raises
        ' CheckedChanged only if the value changes, and the handler then writes
        ' Settings.UseAdditionalSymbology and loads or resets the overlay legend. So opening the
        ' form on another layer can turn the saved setting off.
        If Theme.CurTheme = Settings.LayerMain Then
            chkUseAdditionalSymbology.Enabled = True
            If Settings.UseAdditionalSymbology Then
                chkUseAdditionalSymbology.Checked = True
            Else
                chkUseAdditionalSymbology.Checked = False
            End If
        Else
            chkUseAdditionalSymbology.Checked = False
            chkUseAdditionalSymbology.Enabled = False
        End If
        ' Repeats the handler's enable logic, because the handler does not run when Checked keeps
        ' its previous value.
        tvSymbologyOver.Enabled = chkUseAdditionalSymbology.Checked
        btNewOverPreset.Enabled = chkUseAdditionalSymbology.Checked
        btDelOverPreset.Enabled = chkUseAdditionalSymbology.Checked
        btApplyOverPreset.Enabled = chkUseAdditionalSymbology.Checked

        Tag = ""

        Me.CanClose = False
    End Sub

#End Region

#Region " controls "

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.CanClose = True
        ' Where the button's close ran before this handler (Mono), it is asked again now.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub


#Region " presets "

#Region " base "

    Private Sub btNewPreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btNewPreset.Click
        ' InputBox returns an empty string on Cancel, so Cancel and a blank name both return
        ' without saving. For example, "Roads" saves DirSupport\Base_Roads.sho, and ResetLists
        ' then lists it under the user root as "Roads".
        Dim tmpString As String = Trim(InputBox("Name of the preset"))
        If tmpString = String.Empty Then Return
        My.Forms.MainForm.ShArcMF.TNLexecute("THEME_SAVELEGEND |" & Theme.CurTheme & "| |" & Settings.DirSupport & "\Base_" & tmpString & ".sho| POLYGON")
        ResetLists()
    End Sub

    Private Sub btDelPreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDelPreset.Click

        Dim tmpNewName As String

        ' Each guard beeps and stops. The checks reject no selection, nodes with children, and
        ' root nodes (no parent, even an empty user root), so only leaves pass.
        If tvSymbology.SelectedNode Is Nothing Then
            Beep()
            Return
        End If

        If tvSymbology.SelectedNode.Nodes.Count > 0 Then
            Beep()
            Return
        End If

        If tvSymbology.SelectedNode.Parent Is Nothing Then
            Beep()
            Return
        End If

        ' System and default entries are protected, so only user presets can be deleted.
        If tvSymbology.SelectedNode.Parent.Tag = "SYSTEM" Or _
            tvSymbology.SelectedNode.Parent.Tag = "DEFAULT" Then
            Beep()
            Return
        End If

        ' The Tag is the full path stored by ResetLists. Dropping the last three characters swaps
        ' the extension: ...\Base_Roads.sho becomes ...\Base_Roads.bak. This relies on ResetLists
        ' listing only three-letter .sho files.
        Dim tmpOldName As String = tvSymbology.SelectedNode.Tag
        tmpNewName = tmpOldName.Substring(0, tmpOldName.Length - 3) & "bak"

        If MsgBox(My.Resources.InfoPresetDelete, vbYesNo) = vbYes Then

            ' File.Move throws if the target exists, so an older backup is deleted first and only
            ' one .bak per preset is kept. The renamed file no longer matches the .sho filter and
            ' drops out of the list.
            If IO.File.Exists(tmpNewName) Then IO.File.Delete(tmpNewName)
            IO.File.Move(tmpOldName, tmpNewName)
            ResetLists()

        End If

    End Sub

    ''' <summary>
    ''' Friend, and also called from the double-click handler with a Nothing EventArgs, which it
    ''' never reads. The current theme is captured once and compared against the three layer
    ''' settings below.
    ''' </summary>
    Friend Sub btApplyPreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btApplyPreset.Click

        Dim tmpString As String = Theme.CurTheme

        If tvSymbology.SelectedNode Is Nothing Then
            Beep()
            Return
        End If

        If tvSymbology.SelectedNode.Nodes.Count > 0 Then
            Beep()
            Return
        End If

        If tvSymbology.SelectedNode.Parent Is Nothing Then
            Beep()
            Return
        End If

        ' Application entries are recognized by their displayed Text, the same resource strings
        ' ResetLists used. Each layer maps to its own MadCat function name with an MCML, MCSL or
        ' MCEL prefix.
        If tvSymbology.SelectedNode.Parent.Tag = "SYSTEM" Then

            If tvSymbology.SelectedNode.Text = My.Resources.ToolMadCatEditSymbology Then

                ' A theme that is none of the main, samples or extra layers beeps and does
                ' nothing.
                Select Case tmpString
                    Case Settings.LayerMain
                        ExecuteFunction_MadCat("MCMLsymbology")
                    Case Settings.LayerSamples
                        ExecuteFunction_MadCat("MCSLsymbology")
                    Case Settings.LayerExtra
                        ExecuteFunction_MadCat("MCELsymbology")
                    Case Else
                        Interaction.Beep()
                        Return
                End Select

            ElseIf tvSymbology.SelectedNode.Text = My.Resources.ToolMadCatStrokedSymbology Then

                Select Case tmpString
                    Case Settings.LayerMain
                        ' Plain And evaluates IsLoaded even when the allow flag is set.
                        ' Customizing the main layer is blocked while VELMELIN is loaded unless that
                        ' flag allows it.
                        If Pro.VELMELIN.IsLoaded(False) And Not AllowNormalSymbEditWhenVelmelinIsSet Then
                            MsgBox(My.Resources.ErrorImpossibleCustomizeSymbology)
                            Exit Sub
                        End If
                        ExecuteFunction_MadCat("MCMLsymbStrokedDefault")
                    Case Settings.LayerSamples
                        ExecuteFunction_MadCat("MCSLsymbStrokedDefault")
                    Case Settings.LayerExtra
                        ExecuteFunction_MadCat("MCELsymbStrokedDefault")
                    Case Else
                        Interaction.Beep()
                        Return
                End Select

            ElseIf tvSymbology.SelectedNode.Text = My.Resources.ToolMadCatUniqueSymbology Then

                Select Case tmpString
                    Case Settings.LayerMain
                        ' Same VELMELIN gate as the stroked case above.
                        If Pro.VELMELIN.IsLoaded(False) And Not AllowNormalSymbEditWhenVelmelinIsSet Then
                            MsgBox(My.Resources.ErrorImpossibleCustomizeSymbology)
                            Exit Sub
                        End If
                        ExecuteFunction_MadCat("MCMLsymbFilledUnique")
                    Case Settings.LayerSamples
                        ExecuteFunction_MadCat("MCSLsymbFilledUnique")
                    Case Settings.LayerExtra
                        ExecuteFunction_MadCat("MCELsymbFilledUnique")
                    Case Else
                        Interaction.Beep()
                        Return
                End Select

            ElseIf tvSymbology.SelectedNode.Text = My.Resources.ToolMadCatRampSymbology Then

                Select Case tmpString
                    Case Settings.LayerMain
                        If Pro.VELMELIN.IsLoaded(False) And Not AllowNormalSymbEditWhenVelmelinIsSet Then
                            MsgBox(My.Resources.ErrorImpossibleCustomizeSymbology)
                            Exit Sub
                        End If
                        ExecuteFunction_MadCat("MCMLsymbFilledRamp")
                    Case Settings.LayerSamples
                        ExecuteFunction_MadCat("MCSLsymbFilledRamp")
                    Case Settings.LayerExtra
                        ExecuteFunction_MadCat("MCELsymbFilledRamp")
                    Case Else
                        Interaction.Beep()
                        Return
                End Select

            ElseIf tvSymbology.SelectedNode.Text = My.Resources.ToolMadCatVelmelinSymbology Then

                ' This tool exists only for the main layer; the samples and extra layers get a
                ' not-available message instead.
                Select Case tmpString
                    Case Settings.LayerMain
                        ExecuteFunction_MadCat("MCMLsymbVELMELIN")
                    Case Settings.LayerSamples
                        MsgBox(My.Resources.ErrorToolNotAvailable)
                    Case Settings.LayerExtra
                        MsgBox(My.Resources.ErrorToolNotAvailable)
                    Case Else
                        Interaction.Beep()
                        Return
                End Select

            Else

                ' An application entry whose text matches none of the known tools.
                Beep()

            End If


        Else

            ' Default and user presets are loaded from the .sho path in the node's Tag as a
            ' standard single legend. Only the main layer then sets its fill type from the loaded
            ' legend, before the viewer is redrawn.
            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, General.VELMELINLegendType.StandardSingle, tvSymbology.SelectedNode.Tag)
            If tmpString = Settings.LayerMain Then LegendSetFillTypeFromLegend(Theme.CurTheme)
            My.Forms.MainForm.ShArcMultiViewerMain.Refresh()

        End If

    End Sub

#End Region

#Region " over "

    Private Sub btNewOverPreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btNewOverPreset.Click
        ' Same flow as the base preset, with an Over_ prefix and the POLYGONOVER legend;
        ' ResetLists lists the file under the overlay tree's user root.
        Dim tmpString As String = Trim(InputBox("Name of the preset"))
        If tmpString = String.Empty Then Return
        My.Forms.MainForm.ShArcMF.TNLexecute("THEME_SAVELEGEND |" & Theme.CurTheme & "| |" & Settings.DirSupport & "\Over_" & tmpString & ".sho| POLYGONOVER")
        ResetLists()
    End Sub

    ''' <summary>
    ''' Mirrors btDelPreset_Click on the overlay tree, with the same guards and the same
    ''' .sho-to-.bak rename.
    ''' </summary>
    Private Sub btDelOverPreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDelOverPreset.Click

        Dim tmpNewName As String

        If tvSymbologyOver.SelectedNode Is Nothing Then
            Beep()
            Return
        End If

        If tvSymbologyOver.SelectedNode.Nodes.Count > 0 Then
            Beep()
            Return
        End If

        If tvSymbologyOver.SelectedNode.Parent Is Nothing Then
            Beep()
            Return
        End If

        If tvSymbologyOver.SelectedNode.Parent.Tag = "SYSTEM" Or _
            tvSymbologyOver.SelectedNode.Parent.Tag = "DEFAULT" Then
            Beep()
            Return
        End If

        Dim tmpOldName As String = tvSymbologyOver.SelectedNode.Tag
        tmpNewName = tmpOldName.Substring(0, tmpOldName.Length - 3) & "bak"

        If MsgBox(My.Resources.InfoPresetDelete, vbYesNo) = vbYes Then
            If IO.File.Exists(tmpNewName) Then IO.File.Delete(tmpNewName)
            IO.File.Move(tmpOldName, tmpNewName)
            ResetLists()
        End If

    End Sub

    ''' <summary>
    ''' Same leaf guards as the base apply. The single application entry clears FlagSymbologyEdited
    ''' before running the overlay symbol command. Any other leaf loads its Tag path as the
    ''' POLYGONOVER legend.
    ''' </summary>
    Private Sub btApplyOverPreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btApplyOverPreset.Click

        If tvSymbologyOver.SelectedNode Is Nothing Then
            Beep()
            Return
        End If

        If tvSymbologyOver.SelectedNode.Nodes.Count > 0 Then
            Beep()
            Return
        End If

        If tvSymbologyOver.SelectedNode.Parent Is Nothing Then
            Beep()
            Return
        End If

        If tvSymbologyOver.SelectedNode.Parent.Tag = "SYSTEM" Then
            If tvSymbologyOver.SelectedNode.Text = My.Resources.ToolMadCatEditSymbologyOver Then
                FlagSymbologyEdited = False
                My.Forms.MainForm.ShArcMF.DoCommandID(CMD_POLYSYMBOLOVER)
            Else
                Beep()
            End If
        Else
            My.Forms.MainForm.ShArcMF.TNLexecute("THEME_LOADLEGEND |" & Theme.CurTheme & "| |" & tvSymbologyOver.SelectedNode.Tag & "| POLYGONOVER")
            My.Forms.MainForm.ShArcMultiViewerMain.Refresh()
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Reuses the apply handler, which reads SelectedNode rather than e.Node, so its guards make a
    ''' double-click on a root node just beep.
    ''' </summary>
    Private Sub tvSymbology_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvSymbology.NodeMouseDoubleClick
        btApplyPreset_Click(sender, Nothing)
    End Sub

    Private Sub tvSymbologyOver_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvSymbologyOver.NodeMouseDoubleClick
        btApplyOverPreset_Click(sender, Nothing)
    End Sub

    ''' <summary>
    ''' Rebuilds both trees from scratch after every save or delete. The root keys ROOTsystem,
    ''' ROOTdefault and ROOTuser are looked up by key below. The root Tags SYSTEM, DEFAULT and USER
    ''' are what the delete and apply guards test.
    ''' </summary>
    Public Sub ResetLists()

        Dim subNodeAll As System.Windows.Forms.TreeNode
        Dim subNodeTmp As System.Windows.Forms.TreeNode

        tvSymbology.Nodes.Clear()
        tvSymbologyOver.Nodes.Clear()

        subNodeAll = tvSymbology.Nodes.Add("ROOTsystem", My.Resources.ToolMadCatSymbologyApplication, 5)
        subNodeAll.Tag = "SYSTEM"
        subNodeAll = tvSymbology.Nodes.Add("ROOTdefault", My.Resources.ToolMadCatSymbologyDefault, 5)
        subNodeAll.Tag = "DEFAULT"
        subNodeAll = tvSymbology.Nodes.Add("ROOTuser", My.Resources.ToolMadCatSymbologyUser, 6)
        subNodeAll.Tag = "USER"

        subNodeAll = tvSymbologyOver.Nodes.Add("ROOTsystem", My.Resources.ToolMadCatSymbologyApplication, 5)
        subNodeAll.Tag = "SYSTEM"
        subNodeAll = tvSymbologyOver.Nodes.Add("ROOTdefault", My.Resources.ToolMadCatSymbologyDefault, 5)
        subNodeAll.Tag = "DEFAULT"
        subNodeAll = tvSymbologyOver.Nodes.Add("ROOTuser", My.Resources.ToolMadCatSymbologyUser, 6)
        subNodeAll.Tag = "USER"

        subNodeAll = tvSymbology.Nodes("ROOTsystem")
        ' Child keys are "SYSTEM" plus the display text. The apply handlers pick system entries by
        ' Text, so these Tags are not read by this form's handlers.
        subNodeTmp = subNodeAll.Nodes.Add("SYSTEM" & My.Resources.ToolMadCatEditSymbology, My.Resources.ToolMadCatEditSymbology, 0)
        subNodeTmp.Tag = Settings.DirSupport & "\DefaultMain.sho"
        subNodeTmp = subNodeAll.Nodes.Add("SYSTEM" & My.Resources.ToolMadCatStrokedSymbology, My.Resources.ToolMadCatStrokedSymbology, 1)
        subNodeTmp.Tag = Settings.DirSupport & "\DefaultBase.sho"
        subNodeTmp = subNodeAll.Nodes.Add("SYSTEM" & My.Resources.ToolMadCatUniqueSymbology, My.Resources.ToolMadCatUniqueSymbology, 2)
        subNodeTmp.Tag = Settings.DirSupport & "\DefaultBase.sho"
        subNodeTmp = subNodeAll.Nodes.Add("SYSTEM" & My.Resources.ToolMadCatRampSymbology, My.Resources.ToolMadCatRampSymbology, 3)
        subNodeTmp.Tag = Settings.DirSupport & "\DefaultBase.sho"

        subNodeAll = tvSymbologyOver.Nodes("ROOTsystem")
        subNodeTmp = subNodeAll.Nodes.Add("SYSTEM" & My.Resources.ToolMadCatEditSymbologyOver, My.Resources.ToolMadCatEditSymbologyOver, 0)
        subNodeTmp.Tag = Settings.DirSupport & "\DefaultMain.sho"

        Dim tmpFile As String

        ' Only .sho files (any letter case) whose base name is longer than five characters are
        ' considered. The first five characters, lower-cased, choose the tree and root: dfbs_ for
        ' base default, base_ for base user, dfov_ for overlay default, over_ for overlay user.
        ' The rest becomes the label, so DFBS_Geology.sho shows as "Geology". Other names are
        ' ignored: Base_.sho is too short, and DefaultMain.sho has no matching prefix.
        For Each tmpFile In IO.Directory.GetFiles(Settings.DirSupport)
            If LCase(IO.Path.GetExtension(tmpFile)) = ".sho" And IO.Path.GetFileNameWithoutExtension(tmpFile).Length > 5 Then
                If LCase(IO.Path.GetFileNameWithoutExtension(tmpFile).Substring(0, 5)) = "dfbs_" Then
                    subNodeAll = tvSymbology.Nodes("ROOTdefault")
                    subNodeTmp = subNodeAll.Nodes.Add("DEFAULT" & IO.Path.GetFileNameWithoutExtension(tmpFile).Substring(5), IO.Path.GetFileNameWithoutExtension(tmpFile).Substring(5), 5)
                    subNodeTmp.Tag = tmpFile
                ElseIf LCase(IO.Path.GetFileNameWithoutExtension(tmpFile).Substring(0, 5)) = "base_" Then
                    subNodeAll = tvSymbology.Nodes("ROOTuser")
                    subNodeTmp = subNodeAll.Nodes.Add("USER" & IO.Path.GetFileNameWithoutExtension(tmpFile).Substring(5), IO.Path.GetFileNameWithoutExtension(tmpFile).Substring(5), 6)
                    subNodeTmp.Tag = tmpFile
                ElseIf LCase(IO.Path.GetFileNameWithoutExtension(tmpFile).Substring(0, 5)) = "dfov_" Then
                    subNodeAll = tvSymbologyOver.Nodes("ROOTdefault")
                    subNodeTmp = subNodeAll.Nodes.Add("DEFAULT" & IO.Path.GetFileNameWithoutExtension(tmpFile).Substring(5), IO.Path.GetFileNameWithoutExtension(tmpFile).Substring(5), 5)
                    subNodeTmp.Tag = tmpFile
                ElseIf LCase(IO.Path.GetFileNameWithoutExtension(tmpFile).Substring(0, 5)) = "over_" Then
                    subNodeAll = tvSymbologyOver.Nodes("ROOTuser")
                    subNodeTmp = subNodeAll.Nodes.Add("USER" & IO.Path.GetFileNameWithoutExtension(tmpFile).Substring(5), IO.Path.GetFileNameWithoutExtension(tmpFile).Substring(5), 6)
                    subNodeTmp.Tag = tmpFile
                End If
            End If
        Next

        ' Expanded so every preset is visible without opening the roots.
        tvSymbology.ExpandAll()
        tvSymbologyOver.ExpandAll()

    End Sub

    ''' <summary>
    ''' Persists the switch straight into Settings, and runs both from user clicks and from the
    ''' Checked assignments in Load.
    ''' </summary>
    Private Sub chkUseAdditionalSymbology_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseAdditionalSymbology.CheckedChanged

        Settings.UseAdditionalSymbology = chkUseAdditionalSymbology.Checked

        tvSymbologyOver.Enabled = chkUseAdditionalSymbology.Checked
        btNewOverPreset.Enabled = chkUseAdditionalSymbology.Checked
        btDelOverPreset.Enabled = chkUseAdditionalSymbology.Checked
        btApplyOverPreset.Enabled = chkUseAdditionalSymbology.Checked

        If chkUseAdditionalSymbology.Checked Then
            ' DefaultOver.sho is loaded only when the theme has no POLYGONOVER legend yet, so an
            ' overlay legend that is already set is kept.
            If LegendActivexIsDefined(Theme.CurTheme, "POLYGONOVER") = False Then
                My.Forms.MainForm.ShArcMF.TNLexecute("THEME_LOADLEGEND |" & Theme.CurTheme & "| |" & Settings.DirSupport & "\DefaultOver.sho| POLYGONOVER")
            End If
            My.Forms.MainForm.ShArcMultiViewerMain.Refresh()
        Else
            ' Turning the switch off clears the overlay legend, then reloads the base legend with
            ' the current VELMELIN legend type and an empty path.
            My.Forms.MainForm.ShArcMF.TNLexecute("LEGEND_RESET |" & Theme.CurTheme & "| POLYGONOVER")
            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, General.VELMELINCurLegendType, "")
            My.Forms.MainForm.ShArcMultiViewerMain.Refresh()
        End If

    End Sub

#End Region


#End Region

End Class
