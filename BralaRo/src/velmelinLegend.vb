' Runs a legend window for the VELMELIN classes: tvClasses shows every class under
' version-dependent root groups, and tvRecentClasses shows templates, recently used and most used
' classes. Clicking a class copies it into the shared LCCScurrentClass, fills the details pane
' and, unless OnlySetLegendNode is set, puts the map into the coding cursor and interaction state.
' A Ctrl-click adds components to a mixed class instead. Checking nodes sends LEGEND_ENABLE
' commands for the current theme, with CheckLegendLaunched blocking re-entry. Symbol changes
' rebuild ilClasses with ResetImageList before ResetList rebuilds both trees; user groups,
' templates and coverage intervals live in a sectioned text file that UserSettings_SaveSettings
' rewrites one section at a time.
Imports BralaRo.GeoVIS
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.VELMELIN
Imports BralaRo.VELMELIN.General
Imports BralaRo.VELMELIN.SHOmanagement
Imports BralaRo.LCCSsettings
Imports QUARELIO

Partial Class velmelinLegend

#Region "Public Definitions"
    ''' <summary>
    ''' Selects which section UserSettings_SaveSettings rewrites: UserGroups writes [CLASS GROUPS],
    ''' TemplateClasses writes [CLASS TEMPLATES] and CoverageIntervals writes [COVERAGE INTERVALS];
    ''' any other value leaves the section tag empty.
    ''' </summary>
    Enum UserSettingsType As Integer
        UserGroups = 0
        TemplateClasses = 1
        CoverageIntervals = 2
    End Enum

    ''' <summary>
    ''' Set from the key state by tvClasses_KeyDown and cleared by tvClasses_KeyUp. While
    ''' ControlPressed is True, a class click adds that class as a component of the current mixed
    ''' class; HighlightCurrentClass also sets and clears it itself to replay a multi-key selection
    ''' as a plain click followed by Ctrl-clicks.
    ''' </summary>
    Friend ShiftPressed As Boolean = False
    Friend ControlPressed As Boolean = False

    ''' <summary>
    ''' Holds the class node most recently picked in tvClasses; a failed mixed-component add sets it
    ''' back to the first root node.
    ''' </summary>
    Private LastNodeSelected As TreeNode = Nothing
    Private ShowUserClassesUpdating As Boolean = False
    Private DoNotSetInteractState As Boolean = False

    ''' <summary>
    ''' ResetList also holds this flag True for the whole rebuild, so the many Checked = True
    ''' assignments made while nodes are created send no per-node legend commands; it is released
    ''' only at the end of the rebuild.
    ''' </summary>
    Private CheckLegendLaunched As Boolean = False 'per evitare innesti di ricorsione fra il legend view e la modifica dei checked da codice,
    'e viceversa, specie in caso diverso stato sopra e sotto nei gruppi

    Private OnlySetLegendNode As Boolean = False 'per poter visualizzare il componente della legenda associato ad una classe


#End Region
#Region "Code Initialize"


    ''' <summary>
    ''' Registers the window handle through TNLexecute, and FormClosed sends the matching reset with
    ''' the same handle. It then loads every caption and tooltip from resources. New class, edit
    ''' class and template delete start disabled, and node clicks decide later which toolbar buttons
    ''' apply.
    ''' </summary>
    Private Sub velmelinLegend_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CInt(Handle)) 'per gestire contemporaneamente legenda standard e google
        Me.Text = My.Resources.InfoCodingLegend
        Me.chkLabels.Text = My.Resources.ButtonShowLabels
        Me.btNewGroup.ToolTipText = My.Resources.InfoVelmelinGroupNew
        Me.btEditGroup.ToolTipText = My.Resources.InfoVelmelinGroupEdit
        Me.btDelGroup.ToolTipText = My.Resources.InfoVelmelinGroupDel
        Me.btNewClass.ToolTipText = My.Resources.InfoVelmelinClassNew
        Me.btNewClass.Enabled = False
        Me.btEditClass.ToolTipText = My.Resources.InfoVelmelinClassEdit
        Me.btEditClass.Enabled = False
        Me.btClassChangeGroup.ToolTipText = My.Resources.InfoVelmelinClassChangeGroup
        Me.btTemplateDel.ToolTipText = My.Resources.InfoVelmelinTemplateDelete
        Me.btTemplateDel.Enabled = False
        Me.lbl1.Text = My.Resources.ButtonLCCScode
        Me.lbl2.Text = My.Resources.ButtonLCCSclassifiers
        Me.lbl3.Text = My.Resources.ButtonLCCSuserName
        Me.lbl4.Text = My.Resources.ButtonLCCSuserDescription
        Me.ToolTip1.SetToolTip(btGraphClass, My.Resources.ButtonShowGraphClass)
        Me.ToolTip1.SetToolTip(btGraphAll, My.Resources.ButtonShowGraphAll)
        Me.ToolTip1.SetToolTip(tvMods, My.Resources.InfoTipsClassStructure)

        ' The caption carries the current border width in brackets, for example "(2)";
        ' tbBorder_ValueChanged rebuilds it the same way while the slider moves.
        Me.btBorder.Text = My.Resources.ButtonChangeBorder & " (" & tbBorder.Value & ")"
        Me.btBorderColors.Text = My.Resources.ButtonChangeBorderAndColors
        ' The palette texts come from the same resources that btRandomColors_Click matches
        ' against, so the order of items here only affects display. The light palette is
        ' preselected.
        Me.cmbPalette.Items.Clear()
        Me.cmbPalette.Items.Add(My.Resources.PaletteRandomLight)
        Me.cmbPalette.Items.Add(My.Resources.PaletteRandom)
        Me.cmbPalette.Items.Add(My.Resources.PaletteRandomMedium)
        Me.cmbPalette.Items.Add(My.Resources.PaletteRandomDark)
        Me.cmbPalette.Items.Add(My.Resources.PaletteRandomGray)
        Me.cmbPalette.Text = My.Resources.PaletteRandomLight

        Me.TabDetails.Text = My.Resources.ButtonClassDetails
        Me.TabRecent.Text = My.Resources.ButtonRecentClasses
        Me.TabCustomize.Text = My.Resources.ButtonCustomize
        'seleziona tab recent
        Me.TabRecent.Focus()


    End Sub


    ''' <summary>
    ''' The close is cancelled and the form only hidden, so the trees, the current class and the key
    ''' flags survive until the window is shown again. Because the close is cancelled, FormClosed is
    ''' not raised for it.
    ''' </summary>
    Private Sub velmelinLegend_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Visible = False
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Stops any digitizing through the IACTdigitstop function and undoes the owner registration
    ''' made in Load with the same handle.
    ''' </summary>
    Private Sub velmelinLegend_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainInterface.ExecuteFunction_Base("IACTdigitstop")
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CInt(Handle)) 'per gestire contemporaneamente legenda standard e google
    End Sub

    ''' <summary>
    ''' Hides the change-group combo when the form loses focus, so the list opened by
    ''' btClassChangeGroup does not linger.
    ''' </summary>
    Private Sub velmelinLegend_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Me.cmbChangeGroup.Visible = False
    End Sub
    ''' <summary>
    ''' Mouse movement over the form surface itself, not over its child controls, also dismisses the
    ''' change-group combo.
    ''' </summary>
    Private Sub velmelinLegend_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Me.cmbChangeGroup.Visible = False
    End Sub

    ''' <summary>
    ''' Hover gives the legend focus so that key presses, such as Ctrl for multi-class selection,
    ''' reach its trees; MouseLeave hands focus back to the map viewer.
    ''' </summary>
    Private Sub velmelinLegend_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        Me.Focus()
    End Sub
    Private Sub velmelinLegend_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        MainForm.ShArcMultiViewerMain.Focus()
    End Sub

#End Region
#Region "TreeView Component"
    ''' <summary>
    ''' Handles clicks in tvClasses and also receives calls from tvRecentClasses_NodeMouseClick and
    ''' from HighlightCurrentClass, which passes the form as sender. The late-bound sender.name
    ''' tells these callers apart. Group nodes only update the toolbar. Template nodes select their
    ''' class through HighlightCurrentClass. Class nodes either join the current mixed class (Ctrl)
    ''' or replace it, then the details pane is filled and the map is switched to the coding state.
    ''' </summary>
    Private Sub tvClasses_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvClasses.NodeMouseClick

        Dim velmelinClasse As VelmelinClasses
        Dim NodoClasse As TreeNode = Nothing
        Dim NodoGruppo As TreeNode
        Dim FlagAlreadyFound As Boolean

        ' Any click closes the change-group combo before the node is examined.
        cmbChangeGroup.Visible = False

        ' A node counts as a group when it has children, when its text is a group name in
        ' cmbChangeGroup (so an empty user group still counts), when it is one of the fixed VELMELIN3
        ' roots, or when it is the legend header, matched by text. Clicks on a group only update
        ' the toolbar.
        If e.Node.Nodes.Count > 0 Or _
            cmbChangeGroup.Items.Contains(e.Node.Text) Or _
            e.Node.Tag = "VELMELIN3_MIXED" Or _
            e.Node.Tag = "VELMELIN3_USER" Or _
            e.Node.Tag = "VELMELIN3_USERMIXED" Or _
           e.Node.Text = "VELMELIN3 " & Pro.VELMELIN.LCCSlegendName Then

            ' Only clicks in the main tree change the group buttons; a group-like node reached
            ' from the recent tree just ends the handler.
            If sender.name = "tvClasses" Then
                'c'è stato clic ma non è su una classe vera e propria
                If e.Node.Tag.Substring(0, Math.Min(9, e.Node.Tag.Length)) = "$$USER$$_" Then
                    btEditGroup.Enabled = True
                    btDelGroup.Enabled = True
                Else
                    btEditGroup.Enabled = False
                    btDelGroup.Enabled = False
                End If
                btEditClass.Enabled = False
                btClassChangeGroup.Enabled = False
                btTemplateDel.Enabled = False
            End If
            Exit Sub
        End If

        ' Template nodes live under the templates root of the recent tree.
        ' UserSettings_AddClassTemplate stores the class key in their ImageKey and the
        ' modification string in their Tag, so both are handed to HighlightCurrentClass, which
        ' replays the class selection and applies the modifications.
        If e.Node.Parent.ImageKey = "VELMELIN3_TEMPLATES" Or e.Node.Parent.ImageKey = "VELMELIN2_TEMPLATES" Then 'classi templates
            Dim FormsIconTemplate As String = e.Node.ImageKey
            Dim FormsModTemplate As String = e.Node.Tag

            ' The main tree's selection is cleared before HighlightCurrentClass replays clicks on
            ' the template's class nodes.
            Me.tvClasses.SelectedNode = Nothing
            Me.tvClasses.Refresh()

            HighlightCurrentClass(FormsIconTemplate, FormsModTemplate)
            btEditClass.Enabled = False
            btClassChangeGroup.Enabled = False

            btTemplateDel.Enabled = True

            ' When Coding.CodePolygonsSelected(True, False) reports True, the template stays
            ' chosen and the interaction state is left unchanged.
            If Coding.CodePolygonsSelected(True, False) Then Exit Sub
            Select Case Pro.VELMELIN.GetVersion()
                Case LCCSversionType.VELMELIN3
                    ' The IACTdigitStop item is checked and then unchecked before the coding
                    ' cursor is loaded and SET_INTERACT_STATE is sent; the class path at the end
                    ' of this handler repeats the same three steps for each version.
                    MainInterface.ToolMenuCheck("IACTdigitStop", True)

                    MainInterface.ToolMenuCheck("IACTdigitStop", False)

                    ' The cursor file comes from Settings.DirSupport and depends on the version:
                    ' VELMELIN3code.cur for VELMELIN3, VELMELIN2code.cur for both VELMELIN2
                    ' variants. The path is wrapped in pipes as the command's argument.
                    MainForm.ShArcMF.TNLexecute("SET_CURSOR |" _
                         & Settings.DirSupport & "VELMELIN3code.cur|")
                    MainForm.ShArcMF.TNLexecute("SET_INTERACT_STATE 40001")
                Case LCCSversionType.VELMELIN2userdefined, LCCSversionType.VELMELIN2

                    MainInterface.ToolMenuCheck("IACTdigitStop", True)

                    MainInterface.ToolMenuCheck("IACTdigitStop", False)

                    MainForm.ShArcMF.TNLexecute("SET_CURSOR |" _
                        & Settings.DirSupport & "VELMELIN2code.cur|")
                    MainForm.ShArcMF.TNLexecute("SET_INTERACT_STATE 40001")

            End Select

            Exit Sub

        End If

        ' Recent-tree nodes are copies, so the matching class node in tvClasses is looked up by
        ' Tag (the class Key). The search goes one level below the roots and stops at the first
        ' hit.
        If sender.name = "tvRecentClasses" Then 'clic sullo treeview dei recent
            FlagAlreadyFound = False
            For Each objNodo As TreeNode In tvClasses.Nodes
                For Each objNodoGruppo As TreeNode In objNodo.Nodes
                    If objNodoGruppo.Tag = e.Node.Tag Then
                        NodoClasse = objNodoGruppo
                        FlagAlreadyFound = True
                        Exit For
                    End If
                Next
                If FlagAlreadyFound Then Exit For
            Next
        Else
            NodoClasse = e.Node
        End If


        ' No matching node in the main tree, for example a class moved away since the recent list
        ' was built, ends the click with a beep.
        If NodoClasse Is Nothing Then
            AudioUtilities.Beep()
            Exit Sub
        End If

        Me.tvClasses.SelectedNode = NodoClasse

        Me.LastNodeSelected = NodoClasse

        ' The tree Tag is the key into LCCSlegendClasses. When the lookup gives Nothing the
        ' handler stops here, after the node has been selected but before the toolbar or details
        ' change.
        velmelinClasse = LCCSlegendClasses(NodoClasse.Tag)
        If velmelinClasse Is Nothing Then Exit Sub
        ' Ctrl-click adds the class as a component of the current mixed class and is ignored from
        ' the recent tree. The add is refused when there is no current class yet (ResetList clears
        ' it), when either class is already mixed or when the class is already a component.
        ' ControlPressed is cleared on every path, so the next click is plain.
        If ControlPressed And sender.name <> "tvRecentClasses" Then


            'Verifiche Gestione Classi Miste vs Otpzione Multipla
            If velmelinClasse.IsMixed Then
                AudioUtilities.Beep()
                Me.ControlPressed = False
                Exit Sub
            Else
                If LCCScurrentClass Is Nothing OrElse LCCScurrentClass.IsMixed Then
                    AudioUtilities.Beep()
                    Me.ControlPressed = False
                    Exit Sub
                Else
                    If LCCScurrentClass.MixedCompIsPresent(velmelinClasse.Code) Then
                        AudioUtilities.Beep()
                        Me.ControlPressed = False
                        Exit Sub
                    End If
                End If
            End If

            'ok
            btEditGroup.Enabled = False
            btDelGroup.Enabled = False
            btEditClass.Enabled = False
            btClassChangeGroup.Enabled = False
            btTemplateDel.Enabled = False
            ' The toolbar is cleared first because a mixed selection can be neither edited nor
            ' moved as one class. The add result decides between highlighting the node and rolling
            ' the selection back.
            Dim FlagAddOk As Boolean = False
            Select Case Pro.VELMELIN.GetVersion()
                Case LCCSversionType.VELMELIN3
                    ' VELMELIN3 components carry the UUID and no classifiers; VELMELIN2 components,
                    ' standard or user-defined, carry classifiers and no UUID.
                    FlagAddOk = LCCScurrentClass.MixedCompAdd(False, velmelinClasse.VerboselyCode, velmelinClasse.VerboselyName, _
                        velmelinClasse.VerboselyDescription, "", velmelinClasse.MapCode, velmelinClasse.UUID, "")
                Case LCCSversionType.VELMELIN2userdefined, LCCSversionType.VELMELIN2
                    FlagAddOk = LCCScurrentClass.MixedCompAdd(False, velmelinClasse.VerboselyCode, velmelinClasse.VerboselyName, _
                        velmelinClasse.VerboselyDescription, "", velmelinClasse.MapCode, "", velmelinClasse.Classifiers)
            End Select
            ' On success the new node is highlighted without clearing the others, so every
            ' component of the mixed class stays marked in the tree. The details pane then shows
            ' the combined current class rather than the clicked one.
            If FlagAddOk Then
                NodoClasse.BackColor = Color.FromKnownColor(KnownColor.Highlight)
                Me.txt1.Text = LCCScurrentClass.VerboselyCode
                If LCCScurrentClass.VelmelinVersion = "VELMELIN3" Then
                    ' The structure tree is rebuilt here only for real clicks.
                    ' HighlightCurrentClass passes the form as sender and builds tvMods itself
                    ' afterwards with the modification string.
                    If sender.name <> "velmelinLegend" Then
                        LCCScurrentClass.MakeStructureTree(tvMods, "", "")
                    End If
                    Me.tvMods.Visible = True
                Else
                    Me.tvMods.Visible = False
                End If
                Me.wbClass.DocumentText = LCCScurrentClass.VerboselyClassifiersXml
                Me.txt3.Text = LCCScurrentClass.VerboselyName
                Me.txt4.Text = LCCScurrentClass.VerboselyDescription
                ' Marks the current class as a mixture built by hand, in contrast to the plain
                ' click path, which resets this flag to False.
                LCCScurrentClass.IsMixedByUser = True
            Else
                ' A refused add restores the node colour, clears the selection, resets
                ' LastNodeSelected to the first root and clears ControlPressed, so the next click
                ' starts a plain selection.
                NodoClasse.BackColor = Me.tvClasses.BackColor
                Me.tvClasses.SelectedNode = Nothing
                Me.tvClasses.Refresh()
                Me.LastNodeSelected = Me.tvClasses.Nodes(0)
                AudioUtilities.Beep()
                Me.ControlPressed = False
                Exit Sub
            End If
            Me.ControlPressed = False
        Else

            btEditGroup.Enabled = False
            btDelGroup.Enabled = False

            ' Mixed classes, and classes that have mixed components, keep the edit button
            ' disabled.
            If velmelinClasse.IsMixed Or velmelinClasse.HasMixedComponents Then
                btEditClass.Enabled = False
            End If

            btClassChangeGroup.Enabled = True
            btTemplateDel.Enabled = False

            ' The clicked class is copied into the shared LCCScurrentClass that the coding tools
            ' and btEditClass_Click read; that shared object, not the legend entry, is what later
            ' Ctrl-clicks extend.
            velmelinClasse.ClassCopy(LCCScurrentClass)
            LCCScurrentClass.IsMixedByUser = False

            ' A plain class is registered as its own first component (first argument True), so a
            ' later Ctrl-click adds a second one next to it. For example, click A then Ctrl-click
            ' B, and the current class holds components A and B. Already mixed classes get no
            ' component here.
            If Not LCCScurrentClass.IsMixed Then
                Select Case Pro.VELMELIN.GetVersion()
                    Case LCCSversionType.VELMELIN3
                        LCCScurrentClass.MixedCompAdd(True, velmelinClasse.VerboselyCode, velmelinClasse.VerboselyName, _
                            velmelinClasse.VerboselyDescription, "", velmelinClasse.MapCode, velmelinClasse.UUID, "")
                    Case LCCSversionType.VELMELIN2userdefined, LCCSversionType.VELMELIN2
                        LCCScurrentClass.MixedCompAdd(True, velmelinClasse.VerboselyCode, velmelinClasse.VerboselyName, _
                            velmelinClasse.VerboselyDescription, "", velmelinClasse.MapCode, "", velmelinClasse.Classifiers)
                End Select
            End If


            ' All class highlights are cleared, one level below the roots, before only the clicked
            ' node is marked, ending any previous mixed selection display.
            For Each NodoGruppo In Me.tvClasses.Nodes
                For Each NodoClassi As TreeNode In NodoGruppo.Nodes
                    NodoClassi.BackColor = Me.tvClasses.BackColor
                Next
            Next
            NodoClasse.BackColor = Color.FromKnownColor(KnownColor.Highlight)
            Me.txt1.Text = velmelinClasse.VerboselyCode
            If LCCScurrentClass.VelmelinVersion = "VELMELIN3" Then
                If sender.name <> "velmelinLegend" Then
                    velmelinClasse.MakeStructureTree(tvMods, "", "")
                End If
                Me.tvMods.Visible = True
            Else
                Me.tvMods.Visible = False
            End If
            Me.wbClass.DocumentText = velmelinClasse.VerboselyClassifiersXml
            Me.txt3.Text = velmelinClasse.VerboselyName
            ' The plain path shows the class's UserDescription, while the mixed path above shows
            ' VerboselyDescription of the combined class.
            Me.txt4.Text = velmelinClasse.UserDescription
        End If

        ' HighlightCurrentClass sets OnlySetLegendNode so that replayed clicks only select and
        ' display a class and never change the map's interaction state.
        If OnlySetLegendNode Then Exit Sub

        ' The node's Tag must also be found in ClassCollection by code. Otherwise the click ends
        ' with a beep and the map does not switch to coding.
        If ClassCollection.ClassCollectionGetClassByInfo(VelmelinCollFindType.ByCode, NodoClasse.Tag) Is Nothing Then
            Beep()
            Exit Sub
        End If

        ' When polygons are selected and a selection tool (box, polygon, point or rubber) is
        ' active, that tool is kept. In every other case the coding state below is entered.
        If Coding.CodePolygonsSelected(True, False) Then
            Select Case MainInterface.GetCurrentInteractState()
                Case ShArcStateEnum.tnSelectionBox, ShArcStateEnum.tnSelectionPolygon, ShArcStateEnum.tnSelectionPoint, ShArcStateEnum.tnSelectionRubber
                    Exit Sub
            End Select
        End If

        Select Case Pro.VELMELIN.GetVersion()
            Case LCCSversionType.VELMELIN3
                MainInterface.ToolMenuCheck("IACTdigitStop", True)

                MainInterface.ToolMenuCheck("IACTdigitStop", False)

                MainForm.ShArcMF.TNLexecute("SET_CURSOR |" _
                     & Settings.DirSupport & "VELMELIN3code.cur|")
                MainForm.ShArcMF.TNLexecute("SET_INTERACT_STATE 40001")
            Case LCCSversionType.VELMELIN2userdefined, LCCSversionType.VELMELIN2

                MainInterface.ToolMenuCheck("IACTdigitStop", True)

                MainInterface.ToolMenuCheck("IACTdigitStop", False)

                MainForm.ShArcMF.TNLexecute("SET_CURSOR |" _
                    & Settings.DirSupport & "VELMELIN2code.cur|")
                MainForm.ShArcMF.TNLexecute("SET_INTERACT_STATE 40001")

        End Select

    End Sub

    ''' <summary>
    ''' A double click on a class opens the colour dialog on its fill colour. On OK the symbol is
    ''' rebuilt, the legend file is saved and reloaded for the main layer, and the image list, both
    ''' trees and the recent lists are rebuilt. Group nodes and templates are ignored.
    ''' </summary>
    Private Sub tvClasses_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvClasses.NodeMouseDoubleClick

        cmbChangeGroup.Visible = False

        If e.Node.Nodes.Count > 0 Or _
            cmbChangeGroup.Items.Contains(e.Node.Text) Or _
            e.Node.Tag = "VELMELIN3_MIXED" Or _
            e.Node.Tag = "VELMELIN3_USER" Or _
            e.Node.Tag = "VELMELIN3_USERMIXED" Then

            'c'è stato doppio clic ma non è su una classe vera e propria
            Exit Sub

        End If

        ' The Parent check guards root nodes without children that passed the group test above.
        If e.Node.Parent IsNot Nothing Then
            If e.Node.Parent.ImageKey = "VELMELIN3_TEMPLATES" Then
                'doppi clic su template
                Exit Sub
            End If
        End If

        'altrimenti è classe in lista
        Dim velmelinClasse As VelmelinClasses = LCCSlegendClasses(e.Node.Tag)
        ' The dialog starts from the class's current fill, built from the stored red, green and
        ' blue components.
        ColorDialog1.Color = Color.FromArgb(velmelinClasse.Symbol.FillR, velmelinClasse.Symbol.FillG, velmelinClasse.Symbol.FillB)

        If ColorDialog1.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then

            velmelinClasse.Symbol.FillR = Me.ColorDialog1.Color.R
            velmelinClasse.Symbol.FillG = Me.ColorDialog1.Color.G
            velmelinClasse.Symbol.FillB = Me.ColorDialog1.Color.B
            ' Both bitmaps are regenerated from the new fill: the normal image keeps the class's
            ' border colour, while the outline image uses white as its fill and takes the fill
            ' colour as its border colour.
            velmelinClasse.Symbol.BitmapNormal = SHOmakeSymbolImage(velmelinClasse.Symbol.FillR, velmelinClasse.Symbol.FillG, velmelinClasse.Symbol.FillB, _
                velmelinClasse.Symbol.BorderR, velmelinClasse.Symbol.BorderG, velmelinClasse.Symbol.BorderB, 9, 9)
            velmelinClasse.Symbol.BitmapOutlines = SHOmakeSymbolImage(255, 255, 255, _
                velmelinClasse.Symbol.FillR, velmelinClasse.Symbol.FillG, velmelinClasse.Symbol.FillB, 8, 8)

            ' Switches the map to the solid fill with outline mode and checks its menu item, so
            ' the new colour is visible straight away.
            MainInterface.ExecuteFunction_MadCat("MCMLfillSolidNormOutline")
            MainInterface.ToolMenuCheck("MCMLfillSolidNormOutline", True)

            ' The colours are saved to the default legend file with the current border width, and
            ' that same file is loaded back as the main layer's polygon legend. The theme's
            ' FillType is then read back from the loaded legend.
            Dim strSHOPach As String = SHOdefaultPath(False)
            SHOsaveColorToSHO(strSHOPach, Me.tbBorder.Value, "")
            Servizio.LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, VELMELINCurLegendType, strSHOPach)
            Settings.GeneralThemes.Item(Settings.LayerMain).FillType = Servizio.LegendSetFillTypeFromLegend(Settings.LayerMain)

            ' The order matters. Images come first so the rebuilt nodes find their keys. ResetList
            ' empties the recent tree and clears the current class. ResetRecentMostUsed then
            ' restores the edited class as the only recent entry and recomputes the most used
            ' list.
            ResetImageList()

            ResetList()
            Me.ResetRecentMostUsed(velmelinClasse)

            MainForm.ShArcMultiViewerMain.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Forwards a check-box change to the map legend. A group node sends its state for each child
    ''' class and copies it onto the children; a class node sends only its own. Each class gets
    ''' three commands, one per geometry (POINT, POLYGON, POLYGONOVER). For example,
    ''' "LEGEND_ENABLE_VALUE |layer| POLYGON key OFF". Setting the children's Checked re-enters this
    ''' handler, and the flag turns those calls away.
    ''' </summary>
    Private Sub tvClasses_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvClasses.AfterCheck
        Dim ObjSubNode As TreeNode
        Dim StrOnOff As String

        If CheckLegendLaunched Then Exit Sub
        CheckLegendLaunched = True
        ' The commands go to the current theme, the same layer ResetList enables in full after a
        ' rebuild.
        Dim StrLayer As String = Theme.CurTheme
        If e.Node.Checked Then
            StrOnOff = " ON"
        Else
            StrOnOff = " OFF"
        End If
        ' Only one level below the clicked node is visited. The group node's own Tag is never sent
        ' as a legend value.
        If e.Node.Nodes.Count > 0 Then
            For Each ObjSubNode In e.Node.Nodes
                MainForm.ShArcMF.TNLexecute("LEGEND_ENABLE_VALUE |" & StrLayer & "| POINT " & ObjSubNode.Tag & StrOnOff)
                MainForm.ShArcMF.TNLexecute("LEGEND_ENABLE_VALUE |" & StrLayer & "| POLYGON " & ObjSubNode.Tag & StrOnOff)
                MainForm.ShArcMF.TNLexecute("LEGEND_ENABLE_VALUE |" & StrLayer & "| POLYGONOVER " & ObjSubNode.Tag & StrOnOff)
                ObjSubNode.Checked = e.Node.Checked
            Next
        Else
            MainForm.ShArcMF.TNLexecute("LEGEND_ENABLE_VALUE |" & StrLayer & "| POINT " & e.Node.Tag & StrOnOff)
            MainForm.ShArcMF.TNLexecute("LEGEND_ENABLE_VALUE |" & StrLayer & "| POLYGON " & e.Node.Tag & StrOnOff)
            MainForm.ShArcMF.TNLexecute("LEGEND_ENABLE_VALUE |" & StrLayer & "| POLYGONOVER " & e.Node.Tag & StrOnOff)
        End If

        MainForm.ShArcMultiViewerMain.Refresh()
        ' Focus returns to the main form after the map is repainted.
        MainForm.Focus()
        CheckLegendLaunched = False
    End Sub

    ''' <summary>
    ''' The modifier state is taken from the key event; holding Ctrl while clicking a class turns
    ''' the click into a mixed-component add.
    ''' </summary>
    Private Sub tvClasses_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvClasses.KeyDown
        ShiftPressed = e.Shift
        ControlPressed = e.Control
    End Sub

    ''' <summary>
    ''' Releasing any key clears both modifiers and the main tree's selection.
    ''' </summary>
    Private Sub tvClasses_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvClasses.KeyUp
        Me.tvClasses.SelectedNode = Nothing
        ShiftPressed = False
        ControlPressed = False
    End Sub

    ''' <summary>
    ''' Root nodes of the recent tree (templates, recent, most used) are ignored. Their children go
    ''' through the main handler with this tree as sender, which finds the matching class node in
    ''' tvClasses or handles a template.
    ''' </summary>
    Private Sub tvRecentClasses_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvRecentClasses.NodeMouseClick

        If e.Node.Parent IsNot Nothing Then
            Call tvClasses_NodeMouseClick(sender, e)
        End If

    End Sub
#End Region
#Region "Form buttons "
    ''' <summary>
    ''' Creates an empty user group root. The name is trimmed; an empty name beeps, and a name
    ''' already listed in cmbChangeGroup is refused with a message. The combo holds the reset entry
    ''' and every non-fixed root, so those names cannot be reused.
    ''' </summary>
    Private Sub btNewGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNewGroup.Click
        Dim StrGirpName As String = Trim(InputBox(My.Resources.InfoGroupName))
        If StrGirpName = String.Empty Then
            AudioUtilities.Beep()
            Exit Sub
        End If
        If Me.cmbChangeGroup.Items.Contains(StrGirpName) Then
            MsgBox(My.Resources.ErrorGroupAlreadyExisting)
            Exit Sub
        End If

        ' Name, ImageKey and Tag all get the "$$USER$$_" prefix, which the click handler tests and
        ' through which UserSettings_SaveSettings finds the group's node by name.
        Dim objNewNodo As TreeNode = Me.tvClasses.Nodes.Add("$$USER$$_" & StrGirpName, StrGirpName, "$$USER$$_" & StrGirpName)
        objNewNodo.SelectedImageKey = "$$USER$$_" & StrGirpName
        objNewNodo.Tag = "$$USER$$_" & StrGirpName
        objNewNodo.Checked = True
        objNewNodo.EnsureVisible()
        ' The combo is refilled so the new group can be picked as a move target and is known to
        ' the group test in NodeMouseClick while still empty.
        ResetComboGroups()
    End Sub

    ''' <summary>
    ''' Acts on the selected node, which NodeMouseClick makes renamable only for "$$USER$$_" groups.
    ''' An unchanged or empty name leaves everything as it is.
    ''' </summary>
    Private Sub btEditGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEditGroup.Click
        Dim StrOldName As String = tvClasses.SelectedNode.Text
        Dim StrNewName As String = Trim(InputBox(My.Resources.InfoGroupName, "", StrOldName))
        If StrNewName = StrOldName Or StrNewName = String.Empty Then
            Exit Sub
        End If
        tvClasses.SelectedNode.Text = StrNewName
        ResetComboGroups()
    End Sub

    ''' <summary>
    ''' Deletes a user group and moves its classes back under the first root, which under VELMELIN3
    ''' is the standard group. Key, text, image, tag and tooltip are copied to a new node, and the
    ''' old node is removed. Non-user roots are left untouched.
    ''' </summary>
    Private Sub btDelGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelGroup.Click
        Dim objNodo As TreeNode = Me.tvClasses.SelectedNode
        Dim NewNodo As TreeNode
        If objNodo.Tag.Substring(0, Math.Min(9, objNodo.Tag.Length)) = "$$USER$$_" Then
            ' The children are copied to a list first because nodes are removed from the group
            ' while the loop runs.
            For Each nodoClasse As TreeNode In objNodo.Nodes.Cast(Of TreeNode)().ToList()
                NewNodo = Me.tvClasses.Nodes(0).Nodes.Add(nodoClasse.Tag, nodoClasse.Text, nodoClasse.ImageKey)
                NewNodo.SelectedImageKey = nodoClasse.ImageKey
                NewNodo.Tag = nodoClasse.Tag
                NewNodo.ToolTipText = nodoClasse.ToolTipText
                tvClasses.Nodes.Remove(nodoClasse)
            Next
            tvClasses.Nodes.Remove(objNodo)
            ResetComboGroups()
        End If
    End Sub
    ''' <summary>
    ''' After confirmation, ClassCollection.ClassNew(Nothing) creates a class, and each of its three
    ''' outcomes gets its own message. The "%1 " placeholder is removed from the created message
    ''' because no class name is filled in.
    ''' </summary>
    Private Sub btNewClass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNewClass.Click
        If MsgBox(My.Resources.InfoVelmelin3CreateNewClass & " ?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Select Case ClassCollection.ClassNew(Nothing)
                Case ClassCollection.ClassNewEditResult.NotCreated
                    MsgBox(My.Resources.ErrorVelmelinClassNotCreated, MsgBoxStyle.Exclamation)
                Case ClassCollection.ClassNewEditResult.ClassNew
                    MsgBox(My.Resources.InfoVelmelin3ClassCreated.Replace("%1 ", ""))
                Case ClassCollection.ClassNewEditResult.ClassAlreadyExisting
                    MsgBox(My.Resources.InfoVelmelin3ClassAlreadyExisting)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Same flow as btNewClass_Click, but ClassNew receives the current class as the class to edit.
    ''' </summary>
    Private Sub btEditClass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEditClass.Click
        If MsgBox(My.Resources.InfoVelmelin3ModifyCurrentClass & " ?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Select Case ClassCollection.ClassNew(LCCScurrentClass)
                Case ClassCollection.ClassNewEditResult.NotCreated
                    MsgBox(My.Resources.ErrorVelmelinClassNotCreated, MsgBoxStyle.Exclamation)
                Case ClassCollection.ClassNewEditResult.ClassNew
                    MsgBox(My.Resources.InfoVelmelin3ClassCreated.Replace("%1 ", ""))
                Case ClassCollection.ClassNewEditResult.ClassAlreadyExisting
                    MsgBox(My.Resources.InfoVelmelin3ClassAlreadyExisting)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Opens the group list already dropped down and with empty text; picking an entry raises
    ''' cmbChangeGroup_SelectedIndexChanged, which moves the selected class.
    ''' </summary>
    Private Sub btClassChangeGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClassChangeGroup.Click
        Me.cmbChangeGroup.Visible = True
        Me.cmbChangeGroup.DroppedDown = True
        Me.cmbChangeGroup.Text = String.Empty
    End Sub

#End Region
#Region "Combo change group "
    ''' <summary>
    ''' Moves the class selected in tvClasses to another root by adding a copy of its node there and
    ''' removing the original. The reset entry sends the class back to its default root (user or
    ''' standard, mixed or not); any other entry is matched against root texts. Moving to the root
    ''' the class already sits in does nothing, and with a named group it also beeps.
    ''' </summary>
    Private Sub cmbChangeGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbChangeGroup.SelectedIndexChanged

        Dim NodoClasse As TreeNode
        Dim velmelinClasse As VelmelinClasses
        Dim NodoNew As TreeNode
        Dim IntSelectedIndexOld As Integer
        Dim IntSelectedIndexNew As Integer
        Dim ObjNodo As TreeNode = Nothing

        NodoClasse = Me.tvClasses.SelectedNode
        ' A root node (no parent) is not a class, so nothing is moved.
        If Not NodoClasse.Parent Is Nothing Then
            ' The reset entry is the same "<...>" string that ResetComboGroups puts first in the
            ' list.
            If Me.cmbChangeGroup.Text = "<" & LCase(My.Resources.InfoResetPosition) & ">" Then
                velmelinClasse = LCCSlegendClasses(NodoClasse.Tag)
                If velmelinClasse.IsUserClass Then
                    If velmelinClasse.IsMixed Then
                        ObjNodo = Me.tvClasses.Nodes("VELMELIN3_USERMIXED")
                    Else
                        ObjNodo = Me.tvClasses.Nodes("VELMELIN3_USER")
                    End If
                Else
                    If velmelinClasse.IsMixed Then
                        ObjNodo = Me.tvClasses.Nodes("VELMELIN3_MIXED")
                    Else
                        ObjNodo = Me.tvClasses.Nodes("VELMELIN3_GROUP")
                    End If
                End If
                ' Root ImageKeys equal their names, so comparing them tells whether the class
                ' already sits in its default root.
                If ObjNodo.ImageKey <> NodoClasse.Parent.ImageKey Then
                    NodoNew = ObjNodo.Nodes.Add(NodoClasse.Tag, NodoClasse.Text, NodoClasse.ImageKey)
                    NodoNew.SelectedImageKey = NodoClasse.ImageKey
                    NodoNew.Tag = NodoClasse.Tag
                    NodoNew.Checked = True
                    NodoNew.ToolTipText = NodoClasse.ToolTipText
                    Me.tvClasses.Nodes.Remove(NodoClasse)
                    Me.cmbChangeGroup.Visible = False
                    NodoNew.EnsureVisible()
                End If
            Else
                ' Roots are compared by index; IntSelectedIndexNew stays -1 when no root text
                ' matches the combo text.
                IntSelectedIndexOld = NodoClasse.Parent.Index
                IntSelectedIndexNew = -1
                For Each ObjNodo In Me.tvClasses.Nodes
                    If ObjNodo.Text = Me.cmbChangeGroup.Text Then
                        IntSelectedIndexNew = ObjNodo.Index
                        Exit For
                    End If
                Next
                If IntSelectedIndexNew >= 0 And IntSelectedIndexNew <> IntSelectedIndexOld Then
                    NodoNew = ObjNodo.Nodes.Add(NodoClasse.Tag, NodoClasse.Text, NodoClasse.ImageKey)
                    NodoNew.SelectedImageKey = NodoClasse.ImageKey
                    NodoNew.Tag = NodoClasse.Tag
                    NodoNew.Checked = True
                    NodoNew.ToolTipText = NodoClasse.ToolTipText
                    Me.tvClasses.Nodes.Remove(NodoClasse)
                    Me.cmbChangeGroup.Visible = False
                    NodoNew.EnsureVisible()
                Else
                    Me.cmbChangeGroup.Visible = False
                    AudioUtilities.Beep()
                End If
            End If
        End If

    End Sub


#End Region
#Region "Form Bottom Buttons and Labels"
    '    /// TabCustomize ///
    Private Sub btBorder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBorder.Click
        ' The border colour is passed as space-separated components of picBorder's colour, for
        ' example "0 0 255", together with the slider width, and the map is repainted.
        Dim intBorderWidth As Integer
        intBorderWidth = tbBorder.Value
        SHOchangeBorderSize(intBorderWidth, Me.picBorder.BackColor.R & " " & _
            Me.picBorder.BackColor.G & " " & Me.picBorder.BackColor.B)
        MainForm.ShArcMultiViewerMain.Refresh()

    End Sub

    ''' <summary>
    ''' Hooked to Scroll, so the caption follows the slider while it moves; the width is applied
    ''' only when btBorder is clicked.
    ''' </summary>
    Private Sub tbBorder_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBorder.Scroll
        Me.btBorder.Text = My.Resources.ButtonChangeBorder & " (" & tbBorder.Value & ")"
    End Sub

    ''' <summary>
    ''' The chosen colour is only stored in picBorder's background; btBorder_Click reads it from
    ''' there.
    ''' </summary>
    Private Sub picBorder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBorder.Click
        Me.ColorDialog1.Color = Me.picBorder.BackColor
        If ColorDialog1.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then
            Me.picBorder.BackColor = Me.ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' Maps the palette text back to a randomize mode by comparing with the same resource strings
    ''' Load put in the combo. Text matching none of them randomizes nothing, but the image list and
    ''' trees are still rebuilt.
    ''' </summary>
    Private Sub btRandomColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBorderColors.Click
        Dim pal As String = Me.cmbPalette.Text
        Select Case pal
            Case My.Resources.PaletteRandomLight
                SHOrandomizeColors(LCCSrandomizeColorsType.Light, Me.tbBorder.Value)
            Case My.Resources.PaletteRandom
                SHOrandomizeColors(LCCSrandomizeColorsType.Normal, Me.tbBorder.Value)
            Case My.Resources.PaletteRandomDark
                SHOrandomizeColors(LCCSrandomizeColorsType.Dark, Me.tbBorder.Value)
            Case My.Resources.PaletteRandomMedium
                SHOrandomizeColors(LCCSrandomizeColorsType.Medium, Me.tbBorder.Value)
            Case My.Resources.PaletteRandomGray
                SHOrandomizeColors(LCCSrandomizeColorsType.GrayScale, Me.tbBorder.Value)
        End Select
        ' New random colours change every symbol bitmap, so the images are rebuilt before the
        ' trees that reference them by key.
        ResetImageList()
        ResetList()
        MainForm.ShArcMultiViewerMain.Refresh()

    End Sub

    Private Sub btGraphClass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGraphClass.Click
        VELMELIN3procedures.OpenGraphSimple()
    End Sub
    Private Sub btGraphAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGraphAll.Click
        VELMELIN3procedures.OpenGraphFull()
    End Sub
    ''' <summary>
    ''' Label size is the slider value times 0.05, for example 30 gives 1.5. CStr follows the
    ''' current culture and can produce "1,5", so commas are turned into dots for the command. The
    ''' command carries the main layer, the label field for the version and the size.
    ''' </summary>
    Private Sub chkLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLabels.CheckedChanged
        If chkLabels.Checked Then
            Dim strSize As String = CStr(tbLabels.Value * 0.05).Replace(",", ".")
            Select Case Pro.VELMELIN.GetVersion()
                Case LCCSversionType.VELMELIN3

                    ' VELMELIN3 labels use GetCode, and VELMELIN2 labels (standard or user-defined) use GetUser. With no
                    ' arguments the command turns labels off.
                    MainForm.ShArcMF.TNLexecute("VELMELIN_AUTOLABEL " & Settings.LayerMain & " " & _
                        Pro.VELMELIN.GetCode(LCCSsettingType.ShowCodeLabels) & " " & strSize)
                Case LCCSversionType.VELMELIN2userdefined, LCCSversionType.VELMELIN2
                    MainForm.ShArcMF.TNLexecute("VELMELIN_AUTOLABEL " & Settings.LayerMain & " " & _
                        Pro.VELMELIN.GetUser(LCCSsettingType.ShowCodeLabels) & " " & strSize)
            End Select

        Else
            'disattiva
            MainForm.ShArcMF.TNLexecute("VELMELIN_AUTOLABEL")
        End If
        MainForm.ShArcMultiViewerMain.Refresh()

    End Sub
    ''' <summary>
    ''' Shows the computed size in the check box caption and, when labels are on, reissues the label
    ''' command with the new size by calling the CheckedChanged handler directly.
    ''' </summary>
    Private Sub tbLabels_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbLabels.Scroll
        Dim strSize As String = CStr(tbLabels.Value * 0.05).Replace(",", ".")
        Me.chkLabels.Text = My.Resources.ButtonShowLabels & " (" & strSize & ")"
        If Me.chkLabels.Checked Then
            chkLabels_CheckedChanged(sender, Nothing)
        End If
    End Sub
#End Region
#Region "Reset Functions"
    ''' <summary>
    ''' Rebuilds ilClasses from scratch: a white "EMPTY" image, three images in the control colour
    ''' for the templates, recent and most used roots so they blend with the background, and one
    ''' image per class keyed by its Key. Tree nodes name these keys as ImageKey, so this runs
    ''' before ResetList after any symbol change.
    ''' </summary>
    Public Function ResetImageList()
        Dim controlColor As Color
        Dim flagResult As Object = False

        ilClasses.Images.Clear()

        ilClasses.Images.Add("EMPTY", SHOmakeSymbolImage(255, 255, 255, 255, 255, 255, 9, 9))
        controlColor = Color.FromKnownColor(KnownColor.Control)
        ilClasses.Images.Add("VELMELIN3_TEMPLATES", SHOmakeSymbolImage(controlColor.R, controlColor.G, controlColor.B, controlColor.R, controlColor.G, controlColor.B, 9, 9))
        ilClasses.Images.Add("VELMELIN_RECENT", SHOmakeSymbolImage(controlColor.R, controlColor.G, controlColor.B, controlColor.R, controlColor.G, controlColor.B, 9, 9))
        ilClasses.Images.Add("VELMELIN_MOST", SHOmakeSymbolImage(controlColor.R, controlColor.G, controlColor.B, controlColor.R, controlColor.G, controlColor.B, 9, 9))

        For Each Laso As VelmelinClasses In LCCSlegendClasses
            ilClasses.Images.Add(Laso.Key, Laso.Symbol.BitmapNormal)
        Next

        flagResult = True

        ResetImageList = flagResult

    End Function


    ''' <summary>
    ''' Rebuilds both trees from LCCSlegendClasses and the current version, clears the current
    ''' class, loads the VELMELIN3 templates and enables every legend value on the current theme.
    ''' Returns True once done.
    ''' </summary>
    Public Function ResetList(Optional ByVal ForceShowUserClasses As Boolean = False) As Boolean
        Dim ObjSubLaso As VelmelinClasses
        Dim ObjNodo As TreeNode
        Dim i As Integer
        Dim ObjSubNodo As TreeNode
        Dim ResetListResult As Boolean = False

        CheckLegendLaunched = True 'per non innescare
        ' Clearing the current class means the next Ctrl-click is refused until a plain click
        ' selects a class again.
        LCCScurrentClass = Nothing
        tvRecentClasses.Nodes.Clear() 'cancella tutto
        ' Root order in the recent tree is templates (VELMELIN3 only), then recent, then most used.
        If Pro.VELMELIN.GetVersion() = LCCSversionType.VELMELIN3 Then
            ObjNodo = tvRecentClasses.Nodes.Add("VELMELIN3_TEMPLATES", My.Resources.InfoVelmelinTemplateClasses, "VELMELIN3_TEMPLATES")
            ObjNodo.SelectedImageKey = "VELMELIN3_TEMPLATES"
            ObjNodo.Tag = "VELMELIN3_TEMPLATES"

        End If
        ObjNodo = tvRecentClasses.Nodes.Add("VELMELIN_RECENT", My.Resources.InfoRecentlyUsedClasses, "VELMELIN_RECENT")
        ObjNodo.SelectedImageKey = "VELMELIN_RECENT"
        ObjNodo.Tag = "VELMELIN_RECENT"
        ObjNodo = tvRecentClasses.Nodes.Add("VELMELIN_MOST", My.Resources.InfoMostlyUsedClasses, "VELMELIN_MOST")
        ObjNodo.SelectedImageKey = "VELMELIN_MOST"
        ObjNodo.Tag = "VELMELIN_MOST"
        Me.tvRecentClasses.ShowNodeToolTips = True
        Me.tvRecentClasses.ShowPlusMinus = True
        Me.tvRecentClasses.HideSelection = False


        Me.tvClasses.Nodes.Clear()

        Select Case Pro.VELMELIN.GetVersion()
            Case LCCSversionType.VELMELIN3
                'VELMELIN3 
                ObjNodo = Me.tvClasses.Nodes.Add("VELMELIN3_GROUP", "VELMELIN3 " & Pro.VELMELIN.LCCSlegendName, "VELMELIN3_GROUP")
                ObjNodo.SelectedImageKey = "VELMELIN3_GROUP"
                ObjNodo.Tag = "VELMELIN3_GROUP"
                ObjNodo.Checked = True

                ObjNodo = Me.tvClasses.Nodes.Add("VELMELIN3_MIXED", My.Resources.InfoVelmelinMixedClasses, "VELMELIN3_MIXED")
                ObjNodo.SelectedImageKey = "VELMELIN3_MIXED"
                ObjNodo.Tag = "VELMELIN3_MIXED"
                ObjNodo.Checked = True

                ' Each user group from LCCSlegendUserGroups becomes a root named "$$USER$$_" plus
                ' the group name, which is how classes with that Group value are placed below.
                If LCCSlegendUserGroups IsNot Nothing Then
                    For Each strGroupName As String In LCCSlegendUserGroups
                        ObjNodo = Me.tvClasses.Nodes.Add("$$USER$$_" & strGroupName, strGroupName, "$$USER$$_" & strGroupName)
                        ObjNodo.SelectedImageKey = "$$USER$$_" & strGroupName
                        ObjNodo.Tag = "$$USER$$_" & strGroupName
                        ObjNodo.Checked = True
                    Next
                End If

            ' A standard VELMELIN2 legend uses nine fixed roots. A class with Group 1 to 8 goes to that root and any
            ' other value goes to group 9; for example, Group 3 lands in "VELMELIN2_GROUP_3".
            Case LCCSversionType.VELMELIN2

                ObjNodo = Me.tvClasses.Nodes.Add("VELMELIN2_GROUP_1", "Cultivated and Managed Terrestrial Area(s)", "VELMELIN2_GROUP_1")
                ObjNodo.SelectedImageKey = "VELMELIN2_GROUP_1"
                ObjNodo.Tag = "VELMELIN2_GROUP_1"
                ObjNodo.Checked = True
                ObjNodo = Me.tvClasses.Nodes.Add("VELMELIN2_GROUP_2", "Natural and Semi-Natural Terrestrial Vegetation", "VELMELIN2_GROUP_2")
                ObjNodo.SelectedImageKey = "VELMELIN2_GROUP_2"
                ObjNodo.Tag = "VELMELIN2_GROUP_2"
                ObjNodo.Checked = True
                ObjNodo = Me.tvClasses.Nodes.Add("VELMELIN2_GROUP_3", "Cultivated Aquatic or Regularly Flooded Area(s)", "VELMELIN2_GROUP_3")
                ObjNodo.SelectedImageKey = "VELMELIN2_GROUP_3"
                ObjNodo.Tag = "VELMELIN2_GROUP_3"
                ObjNodo.Checked = True
                ObjNodo = Me.tvClasses.Nodes.Add("VELMELIN2_GROUP_4", "Natural and Semi-Natural Aquatic or Regularly Flooded Vegetation", "VELMELIN2_GROUP_4")
                ObjNodo.SelectedImageKey = "VELMELIN2_GROUP_4"
                ObjNodo.Tag = "VELMELIN2_GROUP_4"
                ObjNodo.Checked = True
                ObjNodo = Me.tvClasses.Nodes.Add("VELMELIN2_GROUP_5", "Artificial Surfaces and Associated Area(s)", "VELMELIN2_GROUP_5")
                ObjNodo.SelectedImageKey = "VELMELIN2_GROUP_5"
                ObjNodo.Tag = "VELMELIN2_GROUP_5"
                ObjNodo.Checked = True
                ObjNodo = Me.tvClasses.Nodes.Add("VELMELIN2_GROUP_6", "Bare Area(s)", "VELMELIN2_GROUP_6")
                ObjNodo.SelectedImageKey = "VELMELIN2_GROUP_6"
                ObjNodo.Tag = "VELMELIN2_GROUP_6"
                ObjNodo.Checked = True
                ObjNodo = Me.tvClasses.Nodes.Add("VELMELIN2_GROUP_7", "Artificial Waterbodies, Snow And Ice", "VELMELIN2_GROUP_7")
                ObjNodo.SelectedImageKey = "VELMELIN2_GROUP_7"
                ObjNodo.Tag = "VELMELIN2_GROUP_7"
                ObjNodo.Checked = True
                ObjNodo = Me.tvClasses.Nodes.Add("VELMELIN2_GROUP_8", "Natural Waterbodies, Snow And Ice", "VELMELIN2_GROUP_8")
                ObjNodo.SelectedImageKey = "VELMELIN2_GROUP_8"
                ObjNodo.Tag = "VELMELIN2_GROUP_8"
                ObjNodo.Checked = True
                ObjNodo = Me.tvClasses.Nodes.Add("VELMELIN2_GROUP_9", "Others", "VELMELIN2_GROUP_9")
                ObjNodo.SelectedImageKey = "VELMELIN2_GROUP_9"
                ObjNodo.Tag = "VELMELIN2_GROUP_9"
                ObjNodo.Checked = True
            Case LCCSversionType.VELMELIN2userdefined

                ObjNodo = Me.tvClasses.Nodes.Add("VELMELIN2_GROUP", "VELMELIN2 Userdefined Legend", "VELMELIN2_GROUP")
                ObjNodo.SelectedImageKey = "VELMELIN2_GROUP"
                ObjNodo.Tag = "VELMELIN2_GROUP"
                ObjNodo.Checked = True

        End Select

        i = 0
        For Each ObjSubLaso In LCCSlegendClasses

            Select Case Pro.VELMELIN.GetVersion()
                Case LCCSversionType.VELMELIN3
                    ' Under VELMELIN3, a non-empty Group puts the class in the user group root of
                    ' that name. Otherwise IsUserClass and IsMixed pick one of the fixed roots.
                    ' Each class node uses the class Key as name, image key and tag, and its
                    ' MapCode as text.
                    If ObjSubLaso.Group <> String.Empty Then
                        ObjNodo = Me.tvClasses.Nodes("$$USER$$_" & ObjSubLaso.Group)
                    Else
                        If ObjSubLaso.IsUserClass Then
                            If ObjSubLaso.IsMixed Then
                                ObjNodo = Me.tvClasses.Nodes("VELMELIN3_USERMIXED")
                            Else
                                ObjNodo = Me.tvClasses.Nodes("VELMELIN3_USER")
                            End If
                        Else
                            If ObjSubLaso.IsMixed Then
                                ObjNodo = Me.tvClasses.Nodes("VELMELIN3_MIXED")
                            Else
                                ObjNodo = Me.tvClasses.Nodes("VELMELIN3_GROUP")
                            End If
                        End If

                    End If
                    i += 1
                    ObjSubNodo = ObjNodo.Nodes.Add(ObjSubLaso.Key, ObjSubLaso.MapCode, ObjSubLaso.Key)
                    ObjSubNodo.SelectedImageKey = ObjSubLaso.Key
                    ObjSubNodo.Tag = ObjSubLaso.Key
                    ObjSubNodo.ToolTipText = ObjSubLaso.UserLabel
                    ObjSubNodo.Checked = True
                Case LCCSversionType.VELMELIN2
                    ' The numeric range test on Group decides between roots 1 to 8 and the
                    ' catch-all root 9.
                    If ObjSubLaso.Group >= 1 And ObjSubLaso.Group <= 8 Then
                        ObjNodo = Me.tvClasses.Nodes("VELMELIN2_GROUP_" & Trim(ObjSubLaso.Group))
                    Else
                        ObjNodo = Me.tvClasses.Nodes("VELMELIN2_GROUP_9")
                    End If
                    ObjSubNodo = ObjNodo.Nodes.Add(ObjSubLaso.Key, ObjSubLaso.MapCode, ObjSubLaso.Key)
                    ObjSubNodo.SelectedImageKey = ObjSubLaso.Key
                    ObjSubNodo.Tag = ObjSubLaso.Key
                    ObjSubNodo.Checked = True
                    ObjSubNodo.ToolTipText = ObjSubLaso.UserLabel
                Case LCCSversionType.VELMELIN2userdefined
                    ObjNodo = Me.tvClasses.Nodes("VELMELIN2_GROUP")
                    ObjSubNodo = ObjNodo.Nodes.Add(ObjSubLaso.Key, ObjSubLaso.MapCode, ObjSubLaso.Key)
                    ObjSubNodo.SelectedImageKey = ObjSubLaso.Key
                    ObjSubNodo.Tag = ObjSubLaso.Key
                    ObjSubNodo.Checked = True
                    ObjSubNodo.ToolTipText = ObjSubLaso.UserLabel
            End Select
        Next

        ' Templates are loaded after the recent tree's templates root exists, and only for
        ' VELMELIN3, the only version that has that root.
        Select Case Pro.VELMELIN.GetVersion()
            Case LCCSversionType.VELMELIN3
                UserSettings_LoadTemplateClasses()
            Case LCCSversionType.VELMELIN2
            Case LCCSversionType.VELMELIN2userdefined
        End Select

        Select Case Pro.VELMELIN.GetVersion()

            Case LCCSversionType.VELMELIN3
            Case LCCSversionType.VELMELIN2

                ' Empty roots of standard and user-defined VELMELIN2 legends are removed. VELMELIN3 roots stay even when empty, so
                ' classes can be moved into them.
                If Me.tvClasses.Nodes("VELMELIN2_GROUP_1").Nodes.Count = 0 Then Me.tvClasses.Nodes("VELMELIN2_GROUP_1").Remove()
                If Me.tvClasses.Nodes("VELMELIN2_GROUP_2").Nodes.Count = 0 Then Me.tvClasses.Nodes("VELMELIN2_GROUP_2").Remove()
                If Me.tvClasses.Nodes("VELMELIN2_GROUP_3").Nodes.Count = 0 Then Me.tvClasses.Nodes("VELMELIN2_GROUP_3").Remove()
                If Me.tvClasses.Nodes("VELMELIN2_GROUP_4").Nodes.Count = 0 Then Me.tvClasses.Nodes("VELMELIN2_GROUP_4").Remove()
                If Me.tvClasses.Nodes("VELMELIN2_GROUP_5").Nodes.Count = 0 Then Me.tvClasses.Nodes("VELMELIN2_GROUP_5").Remove()
                If Me.tvClasses.Nodes("VELMELIN2_GROUP_6").Nodes.Count = 0 Then Me.tvClasses.Nodes("VELMELIN2_GROUP_6").Remove()
                If Me.tvClasses.Nodes("VELMELIN2_GROUP_7").Nodes.Count = 0 Then Me.tvClasses.Nodes("VELMELIN2_GROUP_7").Remove()
                If Me.tvClasses.Nodes("VELMELIN2_GROUP_8").Nodes.Count = 0 Then Me.tvClasses.Nodes("VELMELIN2_GROUP_8").Remove()
                If Me.tvClasses.Nodes("VELMELIN2_GROUP_9").Nodes.Count = 0 Then Me.tvClasses.Nodes("VELMELIN2_GROUP_9").Remove()
            Case LCCSversionType.VELMELIN2userdefined

                If Me.tvClasses.Nodes("VELMELIN2_GROUP").Nodes.Count = 0 Then Me.tvClasses.Nodes("VELMELIN2_GROUP").Remove()

        End Select


        ' Only VELMELIN3 legends carry user groups, so only they get the move-target combo
        ' refilled.
        If Pro.VELMELIN.GetVersion() = LCCSversionType.VELMELIN3 Then
            'riempie lista combo
            Call ResetComboGroups()
        End If
        'initial checked
        MainForm.ShArcMF.TNLexecute("LEGEND_ENABLE_ALL |" & Theme.CurTheme & "| POINT")
        ' After the rebuild every value is enabled on the current theme for all three geometries,
        ' matching the nodes, which were all created checked.
        MainForm.ShArcMF.TNLexecute("LEGEND_ENABLE_ALL |" & Theme.CurTheme & "| POLYGON")
        MainForm.ShArcMF.TNLexecute("LEGEND_ENABLE_ALL |" & Theme.CurTheme & "| POLYGONOVER")

        ' The guard is released only after the tree is expanded and refreshed, so checks changed
        ' later go out as legend commands again.
        Me.tvClasses.ShowNodeToolTips = True
        Me.tvClasses.ShowPlusMinus = True
        Me.tvClasses.HideSelection = False
        Me.tvClasses.ExpandAll()
        Me.tvClasses.Focus()
        Me.tvClasses.Refresh()
        CheckLegendLaunched = False

        ResetList = True

    End Function


    ''' <summary>
    ''' Rebuilds the recent list with the given class on top and the most used list from every
    ''' class's TimesUsed. The argument is late bound and must expose Code. The class is looked up
    ''' in ClassCollection by that code and may be Nothing, in which case no new entry is added.
    ''' </summary>
    Public Function ResetRecentMostUsed(ByRef anVelmelinClasse As Object) As Boolean

        Dim flagChange As Boolean
        Dim flagOrdering As Boolean
        Dim i, x As Integer
        Dim ObjNodo As TreeNode
        Dim objSubLaso As VelmelinClasses = Nothing

        'recent
        ObjNodo = Me.tvRecentClasses.Nodes("VELMELIN_RECENT")
        Dim matRecent(3, 1) As String
        Dim ObjSubNodo As TreeNode


        '1
        If Not anVelmelinClasse Is Nothing Then
            ' anVelmelinClasse is late bound and needs a Code member. The entry is built from the
            ' collection's class, not from the object passed in.
            objSubLaso = ClassCollection.ClassCollectionGetClassByInfo(VelmelinCollFindType.ByCode, anVelmelinClasse.Code)
        End If

        flagChange = False

        ' Every current recent entry except the class being added is collected in display order.
        ' Rows 0 to 2 of the array hold tag, text and tooltip.
        If ObjNodo.Nodes.Count > 0 Then
            For x = 0 To ObjNodo.Nodes.Count - 1
                If objSubLaso Is Nothing Then
                    i += 1
                    ReDim Preserve matRecent(3, i)
                    matRecent(0, i - 1) = ObjNodo.Nodes(x).Tag
                    matRecent(1, i - 1) = ObjNodo.Nodes(x).Text
                    matRecent(2, i - 1) = ObjNodo.Nodes(x).ToolTipText
                    flagChange = True
                Else
                    If ObjNodo.Nodes(x).Tag <> objSubLaso.Key Then
                        i += 1
                        ReDim Preserve matRecent(3, i)
                        matRecent(0, i - 1) = ObjNodo.Nodes(x).Tag
                        matRecent(1, i - 1) = ObjNodo.Nodes(x).Text
                        matRecent(2, i - 1) = ObjNodo.Nodes(x).ToolTipText
                        flagChange = True
                    End If
                End If
            Next
        End If
        ' Clearing the root and adding back at most two collected entries after the new one keeps
        ' the list to three items. For example, [A, B, C] plus D gives [D, A, B], and [B, A, C]
        ' plus A gives [A, B, C]. Old entries keep their earlier "(n)" count text.
        ObjNodo.Nodes.Clear()

        '2

        If Not objSubLaso Is Nothing Then
            ObjSubNodo = ObjNodo.Nodes.Add(objSubLaso.Key, "(" & objSubLaso.TimesUsed & ") " & objSubLaso.MapCode, objSubLaso.Key)
            ObjSubNodo.SelectedImageKey = objSubLaso.Key
            ObjSubNodo.Tag = objSubLaso.Key
            ObjSubNodo.ToolTipText = objSubLaso.UserLabel
        End If

        If flagChange Then
            ' With no new class, the cap still trims the list to its first two old entries.
            If i > 2 Then i = 2
            For x = 0 To i - 1
                ObjSubNodo = ObjNodo.Nodes.Add(matRecent(0, x), matRecent(1, x), matRecent(0, x))
                ObjSubNodo.SelectedImageKey = matRecent(0, x)
                ObjSubNodo.Tag = matRecent(0, x)
                ObjSubNodo.ToolTipText = matRecent(2, x)
            Next
        End If
        ObjNodo.Expand()

        'MostUsed
        Dim matMostUsed(4, 1) As Object
        Dim matTempMostUsed(4, 1) As Object

        'recupero quel che serve (semplifica)
        i = 0
        ' Only classes used at least once go into the most used list, with no upper limit on how
        ' many appear.
        For Each objSubLaso In LCCSlegendClasses
            If objSubLaso.TimesUsed > 0 Then
                i += 1
                ReDim Preserve matMostUsed(4, i)
                matMostUsed(0, i - 1) = objSubLaso.Key
                matMostUsed(1, i - 1) = "(" & objSubLaso.TimesUsed & ") " & objSubLaso.MapCode
                matMostUsed(2, i - 1) = objSubLaso.UserLabel
                matMostUsed(3, i - 1) = objSubLaso.TimesUsed
            End If
        Next
        flagOrdering = True

        ' Bubble sort on the count in row 3, highest first. The strict comparison never swaps
        ' equal counts, so ties keep collection order; for example, counts A=2, B=5, C=2 give B,
        ' A, C.
        While flagOrdering
            flagOrdering = False
            For x = 0 To i - 2
                If matMostUsed(3, x) < matMostUsed(3, x + 1) Then
                    matTempMostUsed(0, 1) = matMostUsed(0, x)
                    matTempMostUsed(1, 1) = matMostUsed(1, x)
                    matTempMostUsed(2, 1) = matMostUsed(2, x)
                    matTempMostUsed(3, 1) = matMostUsed(3, x)
                    matMostUsed(0, x) = matMostUsed(0, x + 1)
                    matMostUsed(1, x) = matMostUsed(1, x + 1)
                    matMostUsed(2, x) = matMostUsed(2, x + 1)
                    matMostUsed(3, x) = matMostUsed(3, x + 1)
                    matMostUsed(0, x + 1) = matTempMostUsed(0, 1)
                    matMostUsed(1, x + 1) = matTempMostUsed(1, 1)
                    matMostUsed(2, x + 1) = matTempMostUsed(2, 1)
                    matMostUsed(3, x + 1) = matTempMostUsed(3, 1)
                    flagOrdering = True
                End If
            Next
        End While

        ObjNodo = Me.tvRecentClasses.Nodes("VELMELIN_MOST")
        ObjNodo.Nodes.Clear()

        For x = 0 To i - 1
            ObjSubNodo = ObjNodo.Nodes.Add(matMostUsed(0, x), matMostUsed(1, x), matMostUsed(0, x))
            ObjSubNodo.SelectedImageKey = matMostUsed(0, x)
            ObjSubNodo.Tag = matMostUsed(0, x)
            ObjSubNodo.ToolTipText = matMostUsed(2, x)
        Next

        ObjNodo.Expand()

        ' Nodes(0) is the templates root under VELMELIN3 and the recent root otherwise.
        Me.tvRecentClasses.Nodes(0).EnsureVisible()

    End Function

    ''' <summary>
    ''' The first combo item is the reset entry, followed by every root text except the four fixed
    ''' VELMELIN3 roots. The same list serves as the set of group names for the duplicate check, for the
    ''' group test in NodeMouseClick and for the groups section of the settings file.
    ''' </summary>
    Private Function ResetComboGroups() As Boolean
        Dim ResetComboGroupsResult As Boolean
        Dim ObjNodo As TreeNode
        ResetComboGroupsResult = False
        Me.cmbChangeGroup.Items.Clear()
        ' The reset entry is "<" plus the lower-cased resource text plus ">";
        ' cmbChangeGroup_SelectedIndexChanged and UserSettings_SaveSettings build the same string
        ' to recognise and skip it.
        Me.cmbChangeGroup.Items.Add("<" & LCase(My.Resources.InfoResetPosition) & ">")
        For Each ObjNodo In Me.tvClasses.Nodes
            If ObjNodo.Name <> "VELMELIN3_GROUP" And
                ObjNodo.Name <> "VELMELIN3_MIXED" And
                ObjNodo.Name <> "VELMELIN3_USER" And
                ObjNodo.Name <> "VELMELIN3_USERMIXED" Then
                Me.cmbChangeGroup.Items.Add(ObjNodo.Text)
            End If
        Next
        ResetComboGroupsResult = True
        Return ResetComboGroupsResult

    End Function


#End Region
#Region "Manage function on treeview classes  "

    ''' <summary>
    ''' Selects a class, or builds a mixed class, from an ID and applies a modification string, as
    ''' used by template clicks. First, a class node whose Tag equals the whole ID is clicked with
    ''' OnlySetLegendNode set. Otherwise the ID is split on "/" and every part must name a class
    ''' node. The first part is clicked plainly and the rest with Ctrl, so "A/B" gives A plus
    ''' component B.
    ''' </summary>
    Public Function HighlightCurrentClass(ByVal aID As String, Optional ByVal aShpModString As String = "") As Boolean

        Dim ObjNodo As TreeNode
        Dim ObjSubNodo As TreeNode
        Dim X As Integer
        Dim ObjNodeMouseClickEventArgs As TreeNodeMouseClickEventArgs
        Dim flagRiuscito As Boolean = False

        Dim IntResult As Integer = 0

        ' All class highlights and the recent selection are cleared first, even when the function
        ' then stops early.
        For Each ObjNodo In Me.tvClasses.Nodes
            For Each ObjSubNodo In ObjNodo.Nodes
                ObjSubNodo.BackColor = Me.tvClasses.BackColor
            Next
        Next
        Me.tvRecentClasses.SelectedNode = Nothing


        ' A version of -1 or an empty ID stops here, with the tree left unhighlighted.
        If Pro.VELMELIN.GetVersion() = -1 Then Exit Function
        If aID = String.Empty Then
            Exit Function
        End If

        'è possibile scegliere direttamente una sottoclasse miste e utente
        For Each ObjNodo In Me.tvClasses.Nodes
            For Each ObjSubNodo In ObjNodo.Nodes
                If ObjSubNodo.Tag = aID Then
                    OnlySetLegendNode = True
                    ' A synthetic left click at 0,0 is sent with the form as sender, which also
                    ' stops NodeMouseClick from building tvMods before the modification string is
                    ' set.
                    ObjNodeMouseClickEventArgs = New TreeNodeMouseClickEventArgs(ObjSubNodo, MouseButtons.Left, 1, 0, 0)
                    tvClasses_NodeMouseClick(Me, ObjNodeMouseClickEventArgs)
                    LCCScurrentClass.ModificationString = aShpModString
                    LCCScurrentClass.MakeStructureTree(tvMods, aShpModString, "")
                    OnlySetLegendNode = False
                    flagRiuscito = True
                    Return flagRiuscito

                End If
            Next
        Next

        'poi le altre
        Dim arrayID() As String = Split(aID, "/")
        ' VB array bounds are upper bounds, so with two keys the arrays have indices 0 to 2 and
        ' the last slot stays unused.
        Dim arrayNodo(arrayID.Length) As TreeNode
        Dim arrayFlag(arrayID.Length) As Boolean

        For Each ObjNodo In Me.tvClasses.Nodes
            For Each ObjSubNodo In ObjNodo.Nodes
                For X = 0 To arrayID.Length - 1
                    If ObjSubNodo.Tag = arrayID(X) Then
                        arrayNodo(X) = ObjSubNodo
                        arrayFlag(X) = True
                        ' Exit For leaves only the key loop; node scanning continues, so a key
                        ' found on several nodes keeps the last one.
                        Exit For
                    End If
                Next
            Next
        Next
        ' Every key must be found before any state changes; one missing key beeps and leaves the
        ' current class as it was.
        For X = 0 To arrayID.Length - 1
            'per verificare che siano state trovate tutte le chiavi classi
            If Not arrayFlag(X) Then
                AudioUtilities.Beep()
                Exit Function
            End If
        Next

        'annulla già selezionato
        btEditGroup.Enabled = False
        btDelGroup.Enabled = False
        btEditClass.Enabled = False
        btClassChangeGroup.Enabled = False
        btTemplateDel.Enabled = False

        OnlySetLegendNode = True

        ' The first replayed click must be plain so that the current class is replaced rather than
        ' extended.
        ControlPressed = False

        For IntResult = 0 To arrayID.Length - 1
            ObjNodeMouseClickEventArgs = New TreeNodeMouseClickEventArgs(arrayNodo(IntResult), MouseButtons.Left, 1, 0, 0)
            tvClasses_NodeMouseClick(Me, ObjNodeMouseClickEventArgs)

            ' Set after every click, so each later part is replayed as a Ctrl-click. A refused add
            ' clears it inside NodeMouseClick, but the next pass sets it again.
            ControlPressed = True
        Next
        ControlPressed = False

        ' The modification string is applied to the resulting current class, single or mixed, and
        ' the structure tree is drawn with it.
        LCCScurrentClass.ModificationString = aShpModString
        LCCScurrentClass.MakeStructureTree(tvMods, aShpModString, "")

        OnlySetLegendNode = False

    End Function

    Public Function UserSettings_LoadUserGroups() As Boolean
        UserSettings_LoadUserGroups = False
        MsgBox("TO DO")
    End Function

    ''' <summary>
    ''' Reads the [COVERAGE INTERVALS] section of the legend's settings file into a two-row Single
    ''' array, one column per line in the form "a#b". For example, lines "0#10" and "10#25" give
    ''' columns (0,10) and (10,25) and a count of 2. A missing file returns False with the array
    ''' untouched; an existing file without the section sets the array to Nothing.
    ''' </summary>
    Public Function UserSettings_LoadCoverageIntervals(ByRef anArray As Single(,)) As Boolean
        Dim OutString As String = LCCUSpath(Pro.VELMELIN.LCCSpath, Pro.VELMELIN.LCCSlegendName)
        Dim sr As System.IO.StreamReader
        Dim sCurrentRow As String
        Dim FlagValueRead As Boolean
        Dim FlagFirstValueRead As Boolean
        Dim lngRowNumbers As Integer
        Dim sCorrectEscape As String()
        UserSettings_LoadCoverageIntervals = False

        If Not System.IO.File.Exists(OutString) Then
            Exit Function
        End If
        sr = New System.IO.StreamReader(OutString)
        lngRowNumbers = -1
        FlagValueRead = False
        FlagFirstValueRead = False
        While Not sr.EndOfStream
            sCurrentRow = sr.ReadLine()
            ' A header in any letter case ends the current section, but only the exact upper-case
            ' text turns reading on.
            Select Case UCase(sCurrentRow)

                Case "[CLASS GROUPS]", "[CLASS TEMPLATES]", "[COVERAGE INTERVALS]"
                    'svuota il buffer
                    If sCurrentRow = "[COVERAGE INTERVALS]" Then
                        FlagValueRead = True
                    Else
                        FlagValueRead = False
                    End If
                Case Else

                    If FlagValueRead Then
                        If Not FlagFirstValueRead Then
                            FlagFirstValueRead = True
                            lngRowNumbers = 0
                        Else
                            lngRowNumbers += 1
                        End If

                        ' ReDim Preserve grows only the last dimension, so the array keeps exactly
                        ' two rows. A line without exactly one "#" still takes a column, which
                        ' keeps its default value of zero.
                        ReDim Preserve anArray(1, lngRowNumbers)
                        sCorrectEscape = Split(sCurrentRow, "#")
                        If sCorrectEscape.Length = 2 Then
                            ' Each part is converted with Utilities.ToSingle, which gets -1 as its
                            ' second argument.
                            anArray(0, lngRowNumbers) = Utilities.ToSingle(sCorrectEscape(0), -1)
                            anArray(1, lngRowNumbers) = Utilities.ToSingle(sCorrectEscape(1), -1)
                        End If
                    End If
            End Select
        End While

        sr.Close()
        sr.Dispose()

        ' The count of columns read is handed to the modify-class form and saved in the Interface
        ' settings so both agree with the file.
        If lngRowNumbers >= 0 Then
            My.Forms.velmelinModifyClass.COVERDIAMcoverageIntervals = lngRowNumbers + 1
            MainInterface.SaveSetting("Interface", "CoverageIntervals", lngRowNumbers + 1)
        End If

        If Not FlagFirstValueRead Then
            anArray = Nothing
            UserSettings_LoadCoverageIntervals = False
        Else
            UserSettings_LoadCoverageIntervals = True
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the template list from the [CLASS TEMPLATES] section, where each line is
    ''' "name$#$classkey$#$modstring", the format UserSettings_SaveSettings writes. It needs the
    ''' templates root that ResetList creates for VELMELIN3, and returns True only when the section
    ''' has at least one line.
    ''' </summary>
    Public Function UserSettings_LoadTemplateClasses() As Boolean
        'legge il file .LCC
        Dim ObjNodo As TreeNode = Me.tvRecentClasses.Nodes("VELMELIN3_TEMPLATES")
        Dim OutString As String
        Dim sCurrentRow As String
        Dim FlagValueRead As Boolean
        Dim FlagFirstValueRead As Boolean
        Dim lngRowNumbers As Integer = -1
        Dim sCorrectEscape() As String

        If ObjNodo Is Nothing Then Exit Function
        If Pro.VELMELIN.GetVersion() <> LCCSversionType.VELMELIN3 Then Exit Function
        OutString = LCCUSpath(Pro.VELMELIN.LCCSpath, Pro.VELMELIN.LCCSlegendName)
        If Not System.IO.File.Exists(OutString) Then Exit Function
        Dim sr As New System.IO.StreamReader(OutString)
        FlagValueRead = False
        FlagFirstValueRead = False
        While Not sr.EndOfStream
            sCurrentRow = sr.ReadLine()
            Select Case UCase(sCurrentRow)
                Case "[CLASS GROUPS]", "[CLASS TEMPLATES]", "[COVERAGE INTERVALS]"
                    'svuota il buffer
                    If sCurrentRow = "[CLASS TEMPLATES]" Then
                        FlagValueRead = True
                    Else
                        FlagValueRead = False
                    End If
                Case Else

                    If FlagValueRead Then
                        If Not FlagFirstValueRead Then
                            FlagFirstValueRead = True
                            lngRowNumbers = 0
                        Else
                            lngRowNumbers += 1
                        End If
                        ' UBound of 2 means exactly three fields. Templates are added without
                        ' saving, since the file is the source being read.
                        sCorrectEscape = Split(sCurrentRow, "$#$")
                        If UBound(sCorrectEscape) = 2 Then
                            UserSettings_AddClassTemplate(sCorrectEscape(1), sCorrectEscape(0), sCorrectEscape(2), False)
                        End If
                    End If
            End Select
        End While
        sr.Close()
        sr.Dispose()

        If Not FlagFirstValueRead Then
            UserSettings_LoadTemplateClasses = False
        Else
            UserSettings_LoadTemplateClasses = True
        End If

    End Function

    ''' <summary>
    ''' Adds a template node under the templates root. The class is looked up by map code, or else
    ''' created as a mixed user class from the key. An empty name is asked for and a second empty
    ''' answer aborts. The node's ImageKey shows the class symbol and its Tag stores the
    ''' modification string; with FlagSave the templates section is written straight away.
    ''' </summary>
    Public Function UserSettings_AddClassTemplate(ByVal aClassKey As String, ByVal aName As String, ByVal aModString As String, ByVal FlagSave As Boolean) As Boolean
        Dim velmelinClasse As VelmelinClasses
        Dim ObjSubNodoKey As String = String.Empty
        Dim objSubNodo As TreeNode
        Dim ObjNodo As TreeNode = Nothing
        Dim lngKeyCounter As Integer
        Dim flagFind As Boolean
        Dim TmpImageKey As String
        Dim AddClassTemplateResult As Boolean = False

        If Pro.VELMELIN.GetVersion() <> LCCSversionType.VELMELIN3 Then Exit Function
        ' When neither lookup nor creation yields a class, the template is refused with a beep.
        velmelinClasse = ClassCollection.ClassCollectionGetClassByInfo(VelmelinCollFindType.ByMapCode, aClassKey)
        If velmelinClasse Is Nothing Then
            velmelinClasse = ClassCollection.ClassCollectionCreateMixedByUserClass(aClassKey)
            If velmelinClasse Is Nothing Then
                AudioUtilities.Beep()
                Exit Function
            End If
        End If
        If aName = String.Empty Then
            aName = InputBox("Enter the name of template class", "", "")
        End If
        If aName = String.Empty Then
            Exit Function
        End If

        Select Case Pro.VELMELIN.GetVersion()
            Case LCCSversionType.VELMELIN3
                ObjNodo = Me.tvRecentClasses.Nodes("VELMELIN3_TEMPLATES")
        End Select
        If ObjNodo Is Nothing Then
            AudioUtilities.Beep()
            Exit Function
        End If

        lngKeyCounter = -1

        flagFind = True
        ' Tries VELMELIN3_TEMPLATE_0, _1 and so on until no existing template's ImageKey equals the
        ' candidate.
        While flagFind
            lngKeyCounter = lngKeyCounter + 1
            ObjSubNodoKey = "VELMELIN3_TEMPLATE_" & lngKeyCounter
            flagFind = False
            For Each objSubNodo In ObjNodo.Nodes
                If objSubNodo.ImageKey = ObjSubNodoKey Then
                    flagFind = True
                    Exit For
                End If
            Next
        End While
        If ObjSubNodoKey = String.Empty Then
            AudioUtilities.Beep()
            Exit Function
        End If

        ' A mixed key such as "A/B" has no image of its own, so the first component's key, "A",
        ' supplies the symbol.
        If velmelinClasse.Key.Contains("/") Then
            TmpImageKey = Split(velmelinClasse.Key, "/")(0)
        Else
            TmpImageKey = velmelinClasse.Key
        End If
        objSubNodo = ObjNodo.Nodes.Add(ObjSubNodoKey, aName, TmpImageKey)
        objSubNodo.SelectedImageKey = TmpImageKey
        objSubNodo.Tag = aModString
        objSubNodo.ToolTipText = velmelinClasse.UserLabel
        objSubNodo.Checked = True
        objSubNodo.EnsureVisible()
        If FlagSave Then Call UserSettings_SaveSettings(UserSettingsType.TemplateClasses)

        AddClassTemplateResult = True
        Return AddClassTemplateResult

    End Function

    ''' <summary>
    ''' Removes the template selected in the recent tree and rewrites the templates section. No
    ''' selection, a root selection or a node outside the templates root disables the delete button
    ''' and returns False.
    ''' </summary>
    Public Function UserSettings_DeleteClassTemplate() As Boolean
        UserSettings_DeleteClassTemplate = False

        'Vedi se c'ë la classe richiesta
        If Me.tvRecentClasses.SelectedNode Is Nothing Then
            btTemplateDel.Enabled = False
            Exit Function
        End If
        If Me.tvRecentClasses.SelectedNode.Parent Is Nothing Then
            btTemplateDel.Enabled = False
            Exit Function
        End If
        If Me.tvRecentClasses.SelectedNode.Parent.ImageKey <> "VELMELIN3_TEMPLATES" Then
            btTemplateDel.Enabled = False
            Exit Function
        End If

        Me.tvRecentClasses.SelectedNode.Remove()
        Call UserSettings_SaveSettings(UserSettingsType.TemplateClasses)
        UserSettings_DeleteClassTemplate = True
    End Function

    ''' <summary>
    ''' Rewrites one section of the legend's settings file through a temporary file. Lines of the
    ''' other sections are copied, the old copy of the chosen section is dropped, and the chosen
    ''' section is appended fresh at the end. For example, saving templates in a file with groups
    ''' and templates copies the groups lines and writes a new templates block. Lines before the
    ''' first recognised header are not copied because the copy flag starts False.
    ''' </summary>
    Public Function UserSettings_SaveSettings(ByVal SettingsType As UserSettingsType) As Boolean
        Dim OutString As String
        Dim TmpPath As String = Servizio.GetTempFileName("tmp")
        Dim sw As System.IO.StreamWriter
        Dim sr As System.IO.StreamReader
        Dim sCurrentRow As String
        Dim sNewRow As String
        Dim FlagCommonAndCoverage As Boolean
        Dim ObjNodo As TreeNode
        Dim ObjSubNodo As TreeNode
        Dim cmbItem As String
        Dim Indice As Integer

        UserSettings_SaveSettings = False
        OutString = LCCUSpath(Pro.VELMELIN.LCCSpath, Pro.VELMELIN.LCCSlegendName)

        Dim StrTag As String
        Select Case SettingsType
            Case UserSettingsType.UserGroups
                StrTag = "[CLASS GROUPS]"
            Case UserSettingsType.TemplateClasses
                StrTag = "[CLASS TEMPLATES]"
            Case UserSettingsType.CoverageIntervals
                StrTag = "[COVERAGE INTERVALS]"
            Case Else
                StrTag = String.Empty
        End Select
        sw = New System.IO.StreamWriter(TmpPath, False)

        If OutString <> String.Empty Then
            If System.IO.File.Exists(OutString) Then
                sr = New System.IO.StreamReader(OutString)
                FlagCommonAndCoverage = False
                'Carica COMMON e COVERAGE fino al primo utile
                While Not sr.EndOfStream
                    sCurrentRow = sr.ReadLine()
                    Select Case UCase(sCurrentRow)
                        Case "[CLASS GROUPS]", "[CLASS TEMPLATES]", "[COVERAGE INTERVALS]"

                            'svuota il buffer
                            If sCurrentRow = StrTag Then
                                FlagCommonAndCoverage = False
                            Else
                                FlagCommonAndCoverage = True

                            End If

                    End Select
                    If FlagCommonAndCoverage Then
                        sw.WriteLine(sCurrentRow)
                    End If

                End While

                sr.Close()
                sr.Dispose()
            End If
        End If
        'Carica settingType

        Select Case SettingsType
            Case UserSettingsType.UserGroups

                ' Each user group is written as "GROUP:name", followed by a "NODE :key#text" line
                ' for each class node under the root named "$$USER$$_" plus that name.
                If Pro.VELMELIN.GetVersion() = LCCSversionType.VELMELIN3 Then
                    sw.WriteLine("[CLASS GROUPS]")
                    For Each cmbItem In Me.cmbChangeGroup.Items
                        If cmbItem <> "<" & LCase(My.Resources.InfoResetPosition) & ">" Then
                            sw.WriteLine("GROUP:" & cmbItem)
                            'carica le chiavi importanti
                            For Each ObjSubNodo In Me.tvClasses.Nodes("$$USER$$_" & cmbItem).Nodes
                                sw.WriteLine("NODE :" & ObjSubNodo.Tag & "#" & ObjSubNodo.Text)
                            Next
                        End If
                    Next
                End If

            ' Writes each column of the modify-class form's manual intervals as "a#b", the format
            ' UserSettings_LoadCoverageIntervals reads, and stores the column count in the
            ' Interface settings.
            Case UserSettingsType.CoverageIntervals

                sw.WriteLine("[COVERAGE INTERVALS]")
                For Indice = 0 To UBound(My.Forms.velmelinModifyClass.COVERDIAMcoverageManualIntervals, 2)

                    sNewRow = My.Forms.velmelinModifyClass.COVERDIAMcoverageManualIntervals(0, Indice) _
                        & "#" & My.Forms.velmelinModifyClass.COVERDIAMcoverageManualIntervals(1, Indice)
                    sw.WriteLine(sNewRow)
                Next
                MainInterface.SaveSetting("Interface", "CoverageIntervals", (UBound(My.Forms.velmelinModifyClass.COVERDIAMcoverageManualIntervals, 2) + 1))

            ' Each template is written as text, image key and tag joined by "$#$", the order
            ' UserSettings_LoadTemplateClasses splits them back into.
            Case UserSettingsType.TemplateClasses

                If Pro.VELMELIN.GetVersion() = LCCSversionType.VELMELIN3 Then
                    sw.WriteLine("[CLASS TEMPLATES]")
                    For Each ObjNodo In Me.tvRecentClasses.Nodes("VELMELIN3_TEMPLATES").Nodes
                        sNewRow = ObjNodo.Text & "$#$" & ObjNodo.ImageKey & "$#$" & ObjNodo.Tag
                        sw.WriteLine(sNewRow)
                    Next
                End If

        End Select
        sw.Close()
        sw.Dispose()

        ' The old file is deleted before the move because File.Move does not overwrite an existing
        ' target.
        If System.IO.File.Exists(TmpPath) Then
            If IO.File.Exists(OutString) Then IO.File.Delete(OutString)
            System.IO.File.Move(TmpPath, OutString)
        End If
        UserSettings_SaveSettings = True

    End Function

    ''' <summary>
    ''' A right click toggles tvMods between a large layout, stretching from lbl2 to the
    ''' bottom-right corner of txt4, and a compact one at txt4's left edge, as wide as txt3 and
    ''' ending four pixels above txt3. Tag records the state: "OPEN" when large, empty when compact.
    ''' </summary>
    Private Sub tvMods_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvMods.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If tvMods.Tag = String.Empty Then
                Me.tvMods.Location = New Point(Me.lbl2.Location.X, Me.lbl2.Location.Y - 3)
                Me.tvMods.Size = New Size(Me.txt4.Location.X + Me.txt4.Size.Width - Me.tvMods.Location.X, _
                    Me.txt4.Location.Y + Me.txt4.Size.Height - Me.tvMods.Location.Y)
                tvMods.Tag = "OPEN"

            Else
                Me.tvMods.Location = New Point(Me.txt4.Location.X, Me.lbl2.Location.Y - 3)
                Me.tvMods.Size = New Size(Me.txt3.Size.Width, _
                    Me.txt3.Location.Y - Me.tvMods.Location.Y - 4)
                tvMods.Tag = String.Empty
            End If

        End If
    End Sub

    ''' <summary>
    ''' The toolbar's delete button just forwards to UserSettings_DeleteClassTemplate, which
    ''' rechecks the selection itself.
    ''' </summary>
    Private Sub tbTemplateDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTemplateDel.Click
        Call UserSettings_DeleteClassTemplate()
    End Sub
#End Region

    ''' <summary>
    ''' Moving over the structure tree or the toolbar gives the form focus, as hovering does, so key
    ''' presses reach the legend.
    ''' </summary>
    Private Sub FocusManagementMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvMods.MouseMove, tsVelmelin.MouseMove
        Me.Focus()
    End Sub
    ''' <summary>
    ''' Hovering over either tree or the toolbar takes focus for the legend, so Ctrl key state is
    ''' seen by tvClasses_KeyDown before a click.
    ''' </summary>
    Private Sub FocusManagementHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvClasses.MouseHover, tvRecentClasses.MouseHover, tsVelmelin.MouseHover
        Me.Focus()
    End Sub

End Class
