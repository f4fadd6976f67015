' Edits the modifier string stored on one map polygon and writes it back to the polygon's
' attribute table through TNL commands. FillObjectsList is the entry point: it records the
' polygon, builds the class tree in tvMods and, in VELMELIN3 mode, parses the stored "#"-separated
' triples into modArray. Selecting a node runs ResetStatus, which enables the checkboxes that fit
' the node kind and sets modRoot. btCode_Click and btDelete_Click change modArray through ModAdd
' and ModDel, serialise it with ModFullString, store it with SaveValueToDbf and call
' FillObjectsList again so the tree shows the result. CoverInterval, DiamSizeInterval and
' HeightInterval turn the public COVERDIAM values into the text proposed in the edit boxes, and
' every write acts only on the currently selected polygon.
Imports QUARELIO
Imports BralaRo.GeoVIS
Imports BralaRo.VELMELIN
Imports BralaRo.VELMELIN.General
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.LCCSsettings

Public Class velmelinModifyClass
    ''' <summary>
    ''' Unique id of the polygon being edited; it is used to select the polygon again by
    ''' TNSHARCUNIQUEID, and btCode_Click and btDelete_Click do nothing unless it is above zero.
    ''' </summary>
    Public PolID As Long
    Public PolCODE As String
    ''' <summary>
    ''' Modifier string last passed to FillObjectsList; btGraphClass_Click hands it to the graph as
    ''' the class's modification string.
    ''' </summary>
    Public PolMODS As String
    ''' <summary>
    ''' Cover attribute of the polygon; FillObjectsList reads it in VELMELIN2 mode, and btCode_Click
    ''' reloads it in VELMELIN3 mode after a rejected save.
    ''' </summary>
    Public PolPERC As String
    ''' <summary>
    ''' Diameter attribute of the polygon, read by FillObjectsList in VELMELIN2 mode and passed to
    ''' the VELMELIN2 modify functions.
    ''' </summary>
    Public PolDIAM As String
    ''' <summary>
    ''' Cover value set by the caller; CoverInterval formats it or classifies it against the manual
    ''' intervals.
    ''' </summary>
    Public COVERDIAMcoverage As Single
    ''' <summary>
    ''' Any value above zero makes CoverInterval search the manual intervals; zero means the exact
    ''' cover value is proposed.
    ''' </summary>
    Public COVERDIAMcoverageIntervals As Integer = 5
    ''' <summary>
    ''' Row 0 holds lower bounds and row 1 upper bounds, one column per interval; btSettings_Click
    ''' resizes it to the dialog's interval list.
    ''' </summary>
    Public COVERDIAMcoverageManualIntervals(,) As Single = New Single(1, 0) {}
    ''' <summary>
    ''' Crown diameter set by the caller; it is the source for the diameter, area and height
    ''' proposals.
    ''' </summary>
    Public COVERDIAMdiameter As Single
    ''' <summary>
    ''' Width of the diameter bins; zero switches binning off so exact values are proposed.
    ''' </summary>
    Public COVERDIAMdiameterSize As Single = 10
    ''' <summary>
    ''' Height is derived as diameter times this factor, so 0.8 turns a diameter of 10 into a height
    ''' of 8.
    ''' </summary>
    Public COVERDIAMheightFactor As Single = 0.8
    ''' <summary>
    ''' When True, edit boxes are filled from the polygon's own modifiers on node click, enabled
    ''' boxes are checked automatically and btSettings is disabled.
    ''' </summary>
    Private UsePolValues As Boolean = (False)

    ''' <summary>
    ''' Parsed modifiers of the polygon. The array always keeps at least one slot, so modExists, not
    ''' its size, tells whether it holds data.
    ''' </summary>
    Private modArray(1) As VelmelinClassesModFromString
    ''' <summary>
    ''' Ends equal to the number of parsed entries after FillObjectsList parses a string; ModAdd and
    ''' ModDel do not update it.
    ''' </summary>
    Private modCount As Integer
    ''' <summary>
    ''' False means modArray holds no modifiers even though it has a slot; ModFullString returns an
    ''' empty string in that case.
    ''' </summary>
    Private modExists As Boolean = (False)
    ''' <summary>
    ''' Node kind last prepared by ResetStatus ("MX", "HP", "EV", "EB", "VELMELIN2" or empty);
    ''' btCode_Click chooses the modifier aliases to add from it.
    ''' </summary>
    Private modRoot As String = String.Empty
    ''' <summary>
    ''' Class found or created for PolCODE in VELMELIN3 mode; it maps between object UUIDs and IDs.
    ''' </summary>
    Private curClass As VelmelinClasses
    Private curMO As VelmelinClassesModifiableObject = Nothing
    ''' <summary>
    ''' UUID of the last selected structure node, handed to the tree builders so a rebuilt tree can
    ''' refer to it.
    ''' </summary>
    Private oldObjectUUID As String

    ''' <summary>
    ''' Output forms of the interval functions: Report adds a label and a tab, SaveDBF joins the
    ''' bounds with "-", SaveVELMELIN3 joins them with a space, and RealValue returns only the value.
    ''' </summary>
    Enum FormatIntervalType
        [Report] = 0
        [SaveDBF] = 1
        [SaveVELMELIN3] = 2
        RealValue = 3
    End Enum

    ''' <summary>
    ''' Chooses whether DiamSizeInterval works on the diameter itself or on the circular area it
    ''' implies.
    ''' </summary>
    Enum DiamSizeType
        Diameter = 1
        AverageSize = 2
    End Enum

    Private Sub velmelinModifyClass_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '
        ' Rimuove la selezione dei poligoni e li deseleziono su google
        '
        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & Theme.CurTheme & "| POLYGON")
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Me.Handle.ToString)
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub velmelinModifyClass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        ' Associa quest'oggetto a google
        '
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Me.Handle.ToString)

        '
        ' Inizializza elementi
        ' 
        Me.Text = My.Resources.ToolVelmelinModifyClass
        Me.lblBasicObject.Text = My.Resources.InfoClassStructure
        Me.lblSaveInfo.Text = My.Resources.InfoSaveModifications
        Me.chkSavePerc.Text = My.Resources.InfoSaveObjectCoverPerc
        Me.chkSaveDiam.Text = My.Resources.InfoSaveObjectSize
        Me.chkSaveHeight.Text = My.Resources.InfoSaveHeight
        Me.ToolTip1.SetToolTip(Me.btGraphClass, My.Resources.ButtonShowGraphClass)
        Me.ToolTip1.SetToolTip(btSaveTemplate, My.Resources.ButtonSaveClassTemplate)
        Me.btDelete.Text = My.Resources.ButtonDelete
        Me.btCode.Text = My.Resources.ButtonCodePolygon
        Me.btCancel.Text = My.Resources.ButtonClose
        Me.btSettings.Text = My.Resources.ButtonSettings

        '
        ' Carica le impostazioni generali
        '
        velmelinLegend.UserSettings_LoadCoverageIntervals(COVERDIAMcoverageManualIntervals)
        ' Default is "10"; CoverInterval only tests whether the value is above zero, so any
        ' positive stored value turns on the manual interval lookup.
        COVERDIAMcoverageIntervals = ToLong(LoadSetting("Interface", "CoverageIntervals", "10"))
        ' DiameterSize is stored in the slider's tenths, as velmelinSetCoverSettings reads it back.
        COVERDIAMdiameterSize = ToSingle(LoadSetting("Interface", "DiameterSize", COVERDIAMdiameterSize * 10), -1) / 10
        ' Height factor is stored as a plain fraction, as btSettings_Click writes the slider value
        ' divided by 100.
        COVERDIAMheightFactor = CSng(LoadSetting("Interface", "HeightFactor", COVERDIAMheightFactor))
    End Sub

    Private Sub tvMods_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvMods.AfterSelect
        ' Only structure nodes update oldObjectUUID; "EL" nodes and modifier nodes leave the
        ' previous value, which FillObjectsList passes on when it rebuilds the tree.
        Select Case e.Node.ImageKey
            Case "MX", "HP", "ST", "EV", "EB"
                oldObjectUUID = e.Node.Tag
            Case "EL"
            Case "VELMELIN2SINGLE", "VELMELIN2MIXED"
                oldObjectUUID = e.Node.Tag
        End Select
    End Sub

    Private Sub tvMods_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvMods.NodeMouseClick
        Dim cNode As TreeNode
        Dim cModificator As VelmelinClassesModFromString

        ' Runs first so modRoot and the enabled states match the clicked node before the text
        ' boxes are filled.
        Call ResetStatus(e.Node, False)

        If UsePolValues Then
            txtSavePerc.Text = String.Empty
            txtSaveDiam.Text = String.Empty
            txtSaveHeight.Text = String.Empty

            Select Case Pro.VELMELIN.GetVersion
                Case LCCSversionType.VELMELIN3
                    ' A node's modifiers are its children whose Tag is a modifier object with
                    ' ModUUID equal to the node's Tag; when several match the same alias, the last
                    ' one wins.
                    If e.Node.Nodes.Count > 0 Then
                        Select Case e.Node.ImageKey
                            Case "MX"
                                For Each cNode In e.Node.Nodes
                                    ' The Try lets children whose Tag cannot be read as a modifier
                                    ' be skipped.
                                    Try
                                        cModificator = cNode.Tag
                                        If e.Node.Tag = cModificator.ModUUID And cModificator.ModAlias = VelmelinClassesModFromStringType.MCOV Then
                                            txtSavePerc.Text = cModificator.ModValue
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Next
                            Case "HP"
                                For Each cNode In e.Node.Nodes
                                    Try
                                        cModificator = cNode.Tag
                                        If e.Node.Tag = cModificator.ModUUID And cModificator.ModAlias = VelmelinClassesModFromStringType.HCOV Then
                                            txtSavePerc.Text = cModificator.ModValue
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Next
                            Case "ST"
                            Case "EV"
                                ' EV nodes fill all three boxes: ECOV gives the cover, ECRD the
                                ' diameter and EHGT the height.
                                For Each cNode In e.Node.Nodes
                                    cModificator = cNode.Tag
                                    If e.Node.Tag = cModificator.ModUUID And cModificator.ModAlias = VelmelinClassesModFromStringType.ECOV Then
                                        txtSavePerc.Text = cModificator.ModValue
                                    End If
                                    If e.Node.Tag = cModificator.ModUUID And cModificator.ModAlias = VelmelinClassesModFromStringType.ECRD Then
                                        txtSaveDiam.Text = cModificator.ModValue
                                    End If
                                    If e.Node.Tag = cModificator.ModUUID And cModificator.ModAlias = VelmelinClassesModFromStringType.EHGT Then
                                        txtSaveHeight.Text = cModificator.ModValue
                                    End If
                                Next
                            Case "EB"
                                ' EB nodes take the size box from EAVS instead of ECRD and have no
                                ' height.
                                For Each cNode In e.Node.Nodes
                                    cModificator = cNode.Tag
                                    If e.Node.Tag = cModificator.ModUUID And cModificator.ModAlias = VelmelinClassesModFromStringType.ECOV Then
                                        txtSavePerc.Text = cModificator.ModValue
                                    End If
                                    If e.Node.Tag = cModificator.ModUUID And cModificator.ModAlias = VelmelinClassesModFromStringType.EAVS Then
                                        txtSaveDiam.Text = cModificator.ModValue
                                    End If
                                Next
                            Case "EL"
                            Case "VELMELIN2SINGLE", "VELMELIN2MIXED"
                                For Each cNode In e.Node.Nodes
                                    cModificator = cNode.Tag
                                    If e.Node.Tag = cModificator.ModUUID And cModificator.ModAlias = VelmelinClassesModFromStringType.ECOV Then
                                        txtSavePerc.Text = cModificator.ModValue
                                    End If
                                    If e.Node.Tag = cModificator.ModUUID And cModificator.ModAlias = VelmelinClassesModFromStringType.ECRD Then
                                        txtSaveDiam.Text = cModificator.ModValue
                                    End If
                                Next
                            Case "VELMELIN2COVER"
                            Case "VELMELIN2DIAMETER"
                        End Select
                    End If
                ' In VELMELIN2 the cover and diameter nodes carry their value directly in Tag.
                Case Else
                    ' Each cover or diameter child node supplies its box value from its own Tag.
                    For Each cNode In e.Node.Nodes
                        Select Case cNode.ImageKey
                            Case "VELMELIN2COVER"
                                txtSavePerc.Text = cNode.Tag
                            Case "VELMELIN2DIAMETER"
                                txtSaveDiam.Text = cNode.Tag
                        End Select
                    Next
            End Select
        Else
            ' Without UsePolValues only the size box is recomputed: EV proposes the diameter
            ' interval and EB the area interval, both as "low high".
            Select Case Me.modRoot
                Case "EV"
                    txtSaveDiam.Text = DiamSizeInterval(DiamSizeType.Diameter, FormatIntervalType.SaveVELMELIN3)
                Case "EB"
                    txtSaveDiam.Text = DiamSizeInterval(DiamSizeType.AverageSize, FormatIntervalType.SaveVELMELIN3)
            End Select
        End If
    End Sub

    Private Sub StateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSaveDiam.CheckedChanged, chkSavePerc.CheckedChanged, chkSaveHeight.CheckedChanged
        Call ResetStatus(tvMods.SelectedNode, True)
    End Sub

    Private Sub btCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCode.Click
        ' With no polygon selected a write would reach nothing, so the form beeps and hides.
        If MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" & Theme.CurTheme & "| POLYGON") < 1 Then
            QUARELIO.AudioUtilities.Beep()
            Me.Hide()
            Exit Sub
        End If

        ' A node, a positive PolID and a non-null PolCODE are needed, which FillObjectsList
        ' provides.
        If tvMods.SelectedNode IsNot Nothing And PolID > 0 And PolCODE IsNot Nothing Then

            ' A value is written only when its checkbox is both enabled by ResetStatus for this
            ' node kind and checked by the user.
            Dim doPerc As Boolean = chkSavePerc.Enabled And chkSavePerc.Checked
            Dim doDiam As Boolean = chkSaveDiam.Enabled And chkSaveDiam.Checked
            Dim doHeight As Boolean = chkSaveHeight.Enabled And chkSaveHeight.Checked

            Select Case Pro.VELMELIN.GetVersion
                Case LCCSversionType.VELMELIN3
                    If doPerc Then
                        ' For "MX" the object ID is found by scanning LCCSlegendClasses for the
                        ' node's UUID; with no match nothing is added.
                        If Me.modRoot = "MX" Then
                            Dim cLCCSobject As VelmelinClasses
                            For Each cLCCSobject In LCCSlegendClasses
                                If cLCCSobject.UUID = tvMods.SelectedNode.Tag Then
                                    Call Me.ModAdd(False, tvMods.SelectedNode.Tag, cLCCSobject.ID, VelmelinClassesModFromStringType.MCOV, txtSavePerc.Text)
                                    Exit For
                                End If
                            Next
                        ElseIf Me.modRoot = "HP" Then
                            Call Me.ModAdd(False, tvMods.SelectedNode.Tag, curClass.GetIDfromUUID(tvMods.SelectedNode.Tag), VelmelinClassesModFromStringType.HCOV, txtSavePerc.Text)
                        ElseIf Me.modRoot = "EV" Or Me.modRoot = "EB" Then
                            Call Me.ModAdd(False, tvMods.SelectedNode.Tag, curClass.GetIDfromUUID(tvMods.SelectedNode.Tag), VelmelinClassesModFromStringType.ECOV, txtSavePerc.Text)
                        End If
                    End If
                    ' The size is stored as ECRD for "EV" and as EAVS for "EB"; height exists only
                    ' for "EV".
                    If doDiam Then
                        If Me.modRoot = "EV" Then
                            Call Me.ModAdd(False, tvMods.SelectedNode.Tag, curClass.GetIDfromUUID(tvMods.SelectedNode.Tag), VelmelinClassesModFromStringType.ECRD, txtSaveDiam.Text)
                        ElseIf Me.modRoot = "EB" Then
                            Call Me.ModAdd(False, tvMods.SelectedNode.Tag, curClass.GetIDfromUUID(tvMods.SelectedNode.Tag), VelmelinClassesModFromStringType.EAVS, txtSaveDiam.Text)
                        End If
                    End If
                    If doHeight Then
                        If Me.modRoot = "EV" Then
                            Call Me.ModAdd(False, tvMods.SelectedNode.Tag, curClass.GetIDfromUUID(tvMods.SelectedNode.Tag), VelmelinClassesModFromStringType.EHGT, txtSaveHeight.Text)
                        End If
                    End If

                    ' If the string is longer than the field, the polygon is selected again and
                    ' its stored string read back, so FillObjectsList reparses modArray from saved
                    ' data and the rejected additions are dropped; on success the tree is rebuilt
                    ' from the in-memory string.
                    If Not SaveValueToDbf(Theme.CurTheme, Pro.VELMELIN.GetPerc(LCCSsettingType.LCCSsettingPerc), Servizio.FormatTnlString(ModFullString)) Then
                        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & Theme.CurTheme & "| POLYGON TNSHARCUNIQUEID = " & PolID.ToString)
                        'Polygon Selected
                        If MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" & Theme.CurTheme & "| POLYGON") < 1 Then
                            QUARELIO.AudioUtilities.Beep()
                            Me.Hide()
                            Exit Sub
                        End If

                        ' In VELMELIN3 mode the modifier string lives in the attribute named by
                        ' GetPerc, the same attribute SaveValueToDbf writes to above.
                        PolPERC = MainForm.ShArcMF.TNLrequest("THEME_GET_ATTRIBUTE |" & Theme.CurTheme & "| POLYGON " & Pro.VELMELIN.GetPerc(LCCSsettingType.LCCSsettingPerc))

                        FillObjectsList(PolID, PolCODE, PolPERC, UsePolValues)
                    Else
                        FillObjectsList(PolID, PolCODE, ModFullString, UsePolValues)
                    End If
                Case Else
                    Dim CoverPercValue, CoverDiamValue As String
                    Dim oVELMELIN2object As New VelmelinClasses

                    oVELMELIN2object.VelmelinVersion = "VELMELIN2"

                    'Modify Classification
                    If doPerc Then
                        ' The VELMELIN2 helper builds a new attribute string from code, cover,
                        ' diameter, node tag and the typed value; Nothing means nothing is
                        ' written. Cover and diameter go to separate attributes.
                        CoverPercValue = oVELMELIN2object.VELMELIN2modifyPercString(PolCODE, PolPERC, PolDIAM, tvMods.SelectedNode.Tag, txtSavePerc.Text)
                        If CoverPercValue IsNot Nothing Then
                            SaveValueToDbf(Theme.CurTheme, Pro.VELMELIN.GetPerc(LCCSsettingType.LCCSsettingPerc), Servizio.FormatTnlString(CoverPercValue))
                        End If
                    End If

                    If doDiam Then
                        CoverDiamValue = oVELMELIN2object.VELMELIN2modifyDiamString(PolCODE, PolPERC, PolDIAM, tvMods.SelectedNode.Tag, txtSaveDiam.Text)
                        If CoverDiamValue IsNot Nothing Then
                            SaveValueToDbf(Theme.CurTheme, Pro.VELMELIN.GetDiam(LCCSsettingType.LCCSsettingPerc), Servizio.FormatTnlString(CoverDiamValue))
                        End If
                    End If

                    ' The VELMELIN2 branch of FillObjectsList reads code, cover and diameter back from
                    ' the polygon itself, so no modifier string is passed.
                    FillObjectsList(PolID, PolCODE, String.Empty, UsePolValues)
            End Select
        Else
            QUARELIO.AudioUtilities.Beep()
        End If
    End Sub

    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        Dim CoverPercValue As String = String.Empty
        If MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" & Theme.CurTheme & "| POLYGON") < 1 Then
            QUARELIO.AudioUtilities.Beep()
            Me.Hide()
            Exit Sub
        End If

        If tvMods.SelectedNode IsNot Nothing And PolID > 0 And PolCODE IsNot Nothing Then

            ' The node's Tag is read late-bound as a modifier object; ResetStatus enables btDelete
            ' only for nodes whose key starts with "Mod".
            Call Me.ModDel(tvMods.SelectedNode.Tag.ModUUID, tvMods.SelectedNode.Tag.ModAlias)

            Select Case Pro.VELMELIN.GetVersion
                Case LCCSversionType.VELMELIN3
                    ' Only VELMELIN3 writes the shortened string back to the polygon. For other
                    ' versions the tree is only rebuilt.
                    SaveValueToDbf(Theme.CurTheme, Pro.VELMELIN.GetPerc(LCCSsettingType.LCCSsettingPerc), Servizio.FormatTnlString(Me.ModFullString))
            End Select
            ' Rebuilding the tree re-parses the string, so modArray again matches what was
            ' written.
            FillObjectsList(PolID, PolCODE, Me.ModFullString, UsePolValues)
        Else
            QUARELIO.AudioUtilities.Beep()
        End If
    End Sub

    Private Sub btSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSettings.Click
        Dim cCounter As Integer

        ' The form stays hidden while the settings dialog is shown modally.
        Me.Visible = False
        If velmelinSetCoverSettings.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then
            Dim ResetEnableStatus As Boolean
            '
            ' Copio gli intervalli di copertura nell'array
            '
            ReDim COVERDIAMcoverageManualIntervals(1, velmelinSetCoverSettings.tvCoverageIntervals.Items.Count - 1)
            For cCounter = 0 To velmelinSetCoverSettings.tvCoverageIntervals.Items.Count - 1
                COVERDIAMcoverageManualIntervals(0, cCounter) = ToSingle(velmelinSetCoverSettings.tvCoverageIntervals.Items(cCounter).SubItems(0).Text, -1)
                COVERDIAMcoverageManualIntervals(1, cCounter) = ToSingle(velmelinSetCoverSettings.tvCoverageIntervals.Items(cCounter).SubItems(1).Text, -1)
            Next cCounter
            velmelinLegend.UserSettings_SaveSettings(velmelinLegend.UserSettingsType.CoverageIntervals)
            '
            ' Copio i valori di preferenza nelle variabili pubbliche
            '
            If velmelinSetCoverSettings.chkCoverage.Checked Then COVERDIAMcoverageIntervals = 0 Else COVERDIAMcoverageIntervals = velmelinSetCoverSettings.tvCoverageIntervals.Items.Count

            ' The slider works in tenths: a position of 25 gives a bin width of 2.5.
            If velmelinSetCoverSettings.chkDiameter.Checked Then COVERDIAMdiameterSize = 0 Else COVERDIAMdiameterSize = velmelinSetCoverSettings.tbDiameter.Value / 10
            ' The slider works in hundredths: a position of 80 gives a factor of 0.8.
            COVERDIAMheightFactor = ToSingle(velmelinSetCoverSettings.tbHeight.Value / 100, -1)
            '
            ' Salvo le impostazioni per quest'interfaccia
            '
            If velmelinSetCoverSettings.chkCoverage.Checked Then SaveSetting("Interface", "CoverageIntervals", "0") Else SaveSetting("Interface", "CoverageIntervals", velmelinSetCoverSettings.tbCoverage.Value)
            If velmelinSetCoverSettings.chkDiameter.Checked Then SaveSetting("Interface", "DiameterSize", "0") Else SaveSetting("Interface", "DiameterSize", velmelinSetCoverSettings.tbDiameter.Value)
            SaveSetting("Interface", "HeightFactor", velmelinSetCoverSettings.tbHeight.Value / 100)

            '
            ' Notifico il cambiamento nelle preferenze e mostro le coperture e diametri
            '
            ResetEnableStatus = panelCode.Enabled : panelCode.Enabled = True
            txtSavePerc.Text = Me.CoverInterval(velmelinModifyClass.FormatIntervalType.SaveVELMELIN3)
            txtSaveDiam.Text = Me.DiamSizeInterval(DiamSizeType.Diameter, velmelinModifyClass.FormatIntervalType.SaveVELMELIN3)
            txtSaveHeight.Text = Me.HeightInterval(velmelinModifyClass.FormatIntervalType.SaveVELMELIN3)
            panelCode.Enabled = ResetEnableStatus

            Select Case Pro.VELMELIN.GetVersion
                Case LCCSversionType.VELMELIN3
                    txtSavePerc.Text = Me.CoverInterval(velmelinModifyClass.FormatIntervalType.SaveVELMELIN3)
                    txtSaveDiam.Text = Me.DiamSizeInterval(DiamSizeType.Diameter, velmelinModifyClass.FormatIntervalType.SaveVELMELIN3)
                    txtSaveHeight.Text = Me.HeightInterval(velmelinModifyClass.FormatIntervalType.SaveVELMELIN3)
                Case Else
                    txtSavePerc.Text = Me.CoverInterval(velmelinModifyClass.FormatIntervalType.RealValue)
                    txtSaveDiam.Text = Me.DiamSizeInterval(DiamSizeType.Diameter, velmelinModifyClass.FormatIntervalType.RealValue)
                    txtSaveHeight.Text = Me.HeightInterval(velmelinModifyClass.FormatIntervalType.RealValue)
            End Select
        End If

        '
        ' Riporto il tutto in visibile, ma se mai non lo fosse più tanto meglio.
        '
        Me.Visible = True
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        ' Hide keeps the form instance and its state, and FormClosed does not run, so the polygon
        ' selection is cleared here.
        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & Theme.CurTheme & "| POLYGON")
        Me.Hide()
    End Sub

    Private Sub btGraphClass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGraphClass.Click
        ' OpenGraphSimple works on the global LCCScurrentClass, so curClass is swapped in and the
        ' previous class restored afterwards.
        Dim BackUpCurrentClass As VelmelinClasses = LCCScurrentClass
        LCCScurrentClass = Me.curClass
        ' This sets the string on curClass itself, so it stays on curClass after the global is
        ' restored.
        LCCScurrentClass.ModificationString = Me.PolMODS
        Me.Visible = False
        VELMELIN.VELMELIN3procedures.OpenGraphSimple()
        Me.Visible = True
        LCCScurrentClass = BackUpCurrentClass
        ' Selects the edited polygon again by its unique id.
        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & Theme.CurTheme & "| POLYGON TNSHARCUNIQUEID = " & PolID.ToString)
    End Sub

    Private Sub btSaveTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaveTemplate.Click
        ' The template is built from the class key and the in-memory modifier string.
        velmelinLegend.UserSettings_AddClassTemplate(Me.curClass.Key, String.Empty, Me.ModFullString, True)
    End Sub

    ''' <summary>
    ''' Returns True only when the polygon's data are loaded, the tree is built and the initial
    ''' control state is set.
    ''' </summary>
    Public Function FillObjectsList(ByVal aPolID As Long, ByVal aPolCODE As String, ByVal aPolMODS As String, ByVal aUsePolValues As Boolean) As Boolean
        Dim modIdx As Integer
        Dim modTempArray() As String

        FillObjectsList = False

        '
        ' Carica in memoria il codice del poligono passato: se risulta nullo,
        '  esce; se è vuoto esce con messaggio.
        '
        If aPolCODE Is Nothing Then Exit Function
        ' A null code exits silently while an empty code also shows a message; in both cases the
        ' stored polygon fields keep their previous values.
        If aPolCODE = String.Empty Then MsgBox(My.Resources.ErrorPolygonNotCoded, MsgBoxStyle.Exclamation) : Exit Function

        PolID = aPolID
        PolCODE = aPolCODE
        PolMODS = aPolMODS
        UsePolValues = aUsePolValues

        ' With UsePolValues the boxes come from the polygon's own modifiers, so the interval
        ' settings do not apply.
        btSettings.Enabled = Not UsePolValues

        Select Case Pro.VELMELIN.GetVersion
            '
            ' Genera l'interfaccia VELMELIN3
            '
            Case LCCSversionType.VELMELIN3
                '
                ' Caricare in memoria fin dall'inizio la classe nella forma completa
                ' operando già se occorre la precodifica della stessa.
                '
                ' 1) Acquisizione della variabile oggetto che istanzia il progetto sulla
                ' classe (Salvataggio autonomo su singola classe con listino proprio).
                '
                ' 2) Lettura della stringa dei modificatori memorizzata su database.
                '
                ' 3) Popolamento dell'alberatura in base alla stringa dei modificatori.
                '
                ' 4) Popolamento dei dati dal file Mappa (da prevedere a parte per passare
                ' a modificare qualsiasi parametro, o predisporre in alternativa una buona
                ' risposta ad eventi).
                curClass = ClassCollection.ClassCollectionGetClassByInfo(VelmelinCollFindType.ByMapCode, PolCODE)
                If curClass Is Nothing Then
                    curClass = ClassCollection.ClassCollectionCreateMixedByUserClass(PolCODE)
                    If curClass Is Nothing Then
                        QUARELIO.AudioUtilities.Beep()
                        Exit Function
                    End If
                End If

                ' The tree is built from PolMODS before modArray is parsed.
                curClass.MakeStructureTree(tvMods, PolMODS, oldObjectUUID)

                '
                ' Carica in Memoria la Stringa dei Modificatori
                '
                ReDim modArray(0)
                modCount = 0
                modExists = False
                If Not PolMODS = String.Empty Then
                    ' The string is a flat list of triples: object token, alias, value. For
                    ' example "A#ECOV#12#B#ECRD#3" splits into 6 parts and gives modArray(1), two
                    ' entries.
                    modTempArray = Split(PolMODS, "#")
                    ReDim modArray(CInt(modTempArray.Length / 3) - 1)
                    For modCount = 0 To UBound(modArray)
                        modIdx = modCount * 3
                        ' A 36-character token is a textual GUID, so the ID is looked up; any
                        ' other token is taken as the ID and its UUID is looked up.
                        If modTempArray(modIdx).Length = 36 Then
                            modArray(modCount) = New VelmelinClassesModFromString(modTempArray(modIdx), curClass.GetIDfromUUID(modTempArray(modIdx)), modTempArray(modIdx + 1), modTempArray(modIdx + 2))
                        Else
                            modArray(modCount) = New VelmelinClassesModFromString(curClass.GetUUIDfromID(modTempArray(modIdx)), modTempArray(modIdx), modTempArray(modIdx + 1), modTempArray(modIdx + 2))
                        End If
                        modExists = True
                    Next modCount
                End If
                ' With an empty tree no modifier can be placed, although modArray has already been
                ' loaded.
                If Me.tvMods.Nodes.Count < 1 Then MsgBox(My.Resources.ErrorModificationsNotAllowed, MsgBoxStyle.Information) : Exit Function

                If UsePolValues Then
                    txtSavePerc.Text = String.Empty
                    txtSaveDiam.Text = String.Empty
                    txtSaveHeight.Text = String.Empty
                Else
                    ' Default proposals use the interval form with space-separated bounds.
                    txtSavePerc.Text = Me.CoverInterval(FormatIntervalType.SaveVELMELIN3)
                    txtSaveDiam.Text = Me.DiamSizeInterval(DiamSizeType.Diameter, FormatIntervalType.SaveVELMELIN3)
                    txtSaveHeight.Text = Me.HeightInterval(FormatIntervalType.SaveVELMELIN3)
                End If
                btGraphClass.Visible = True
                btGraphClass.Enabled = True
                btSaveTemplate.Visible = True
                btSaveTemplate.Enabled = True

                '
                ' Genera tutto il resto       
                '
            Case Else
                ' In VELMELIN2 the code, cover and diameter are read again from the selected polygon,
                ' replacing the code that was passed in.
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & Theme.CurTheme & "| POLYGON TNSHARCUNIQUEID = " & PolID.ToString)
                'Polygon Selected
                If MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" & Theme.CurTheme & "| POLYGON") < 1 Then
                    QUARELIO.AudioUtilities.Beep()
                    Me.Hide()
                    Exit Function
                End If
                PolCODE = MainForm.ShArcMF.TNLrequest("THEME_GET_ATTRIBUTE |" & Theme.CurTheme & "| POLYGON " & Pro.VELMELIN.GetCode(LCCSsettingType.LCCSsettingPerc))
                PolPERC = MainForm.ShArcMF.TNLrequest("THEME_GET_ATTRIBUTE |" & Theme.CurTheme & "| POLYGON " & Pro.VELMELIN.GetPerc(LCCSsettingType.LCCSsettingPerc))
                PolDIAM = MainForm.ShArcMF.TNLrequest("THEME_GET_ATTRIBUTE |" & Theme.CurTheme & "| POLYGON " & Pro.VELMELIN.GetDiam(LCCSsettingType.LCCSsettingPerc))
                ' The VELMELIN2 tree builder is given an empty string instead of Nothing.
                If oldObjectUUID Is Nothing Then oldObjectUUID = String.Empty
                Dim oVELMELIN2object As New VelmelinClasses
                oVELMELIN2object.VelmelinVersion = "VELMELIN2"
                oVELMELIN2object.VELMELIN2makeStructureTree(tvMods, PolCODE, PolPERC, PolDIAM, oldObjectUUID)
                If UsePolValues Then
                    txtSavePerc.Text = String.Empty
                    txtSaveDiam.Text = String.Empty
                    txtSaveHeight.Text = String.Empty
                Else
                    ' VELMELIN2 proposals are plain values, not intervals.
                    txtSavePerc.Text = Me.CoverInterval(FormatIntervalType.RealValue)
                    txtSaveDiam.Text = Me.DiamSizeInterval(DiamSizeType.Diameter, FormatIntervalType.RealValue)
                    txtSaveHeight.Text = Me.HeightInterval(FormatIntervalType.RealValue)
                End If
                btGraphClass.Visible = False
                btGraphClass.Enabled = False
                btSaveTemplate.Visible = False
                btSaveTemplate.Enabled = False
        End Select

        ' The first root node drives the initial enabled state of the panel and buttons.
        If tvMods.Nodes(0) Is Nothing Then
            Me.ResetStatus(Nothing, False)
        Else
            Me.ResetStatus(tvMods.Nodes(0), False)
        End If

        FillObjectsList = True
    End Function

    ''' <summary>
    ''' With OnlyButton False it prepares the controls and modRoot for the node kind; with True, as
    ''' StateChanged calls it, only the code, panel and delete states are recomputed.
    ''' </summary>
    Public Function ResetStatus(ByVal aNode As TreeNode, ByVal OnlyButton As Boolean) As Boolean
        ResetStatus = False

        '
        ' Se il nodo non esiste, disattiva tutto e smette. 
        '
        If aNode Is Nothing Then
            Me.panelCode.Enabled = False
            Me.btDelete.Enabled = False
            Return True
        End If

        '
        ' Predispone l'interfaccia individuando il nodo selezionato
        '
        If Not OnlyButton Then
            '
            ' Setta lo stato dei controlli in base all'elemento corrente
            '
            panelCode.Enabled = True
            ' Node kinds with no modifiers ("ST", "EL" and the VELMELIN2 cover and diameter nodes)
            ' leave modRoot empty, so btCode_Click adds nothing for them.
            modRoot = String.Empty
            chkSavePerc.Enabled = False : txtSavePerc.Enabled = False
            chkSaveDiam.Enabled = False : txtSaveDiam.Enabled = False
            chkSaveHeight.Enabled = False : txtSaveHeight.Enabled = False

            Select Case aNode.ImageKey
                Case "MX"
                    chkSavePerc.Enabled = True : txtSavePerc.Enabled = True
                    modRoot = "MX"
                Case "HP"
                    chkSavePerc.Enabled = True : txtSavePerc.Enabled = True
                    modRoot = "HP"
                Case "ST"
                Case "EV"
                    chkSavePerc.Enabled = True : txtSavePerc.Enabled = True
                    chkSaveDiam.Enabled = True : txtSaveDiam.Enabled = True
                    chkSaveHeight.Enabled = True : txtSaveHeight.Enabled = True
                    modRoot = "EV"
                Case "EB"
                    chkSavePerc.Enabled = True : txtSavePerc.Enabled = True
                    chkSaveDiam.Enabled = True : txtSaveDiam.Enabled = True
                    modRoot = "EB"
                Case "EL"
                Case "VELMELIN2SINGLE", "VELMELIN2MIXED"
                    chkSavePerc.Enabled = True : txtSavePerc.Enabled = True
                    chkSaveDiam.Enabled = True : txtSaveDiam.Enabled = True
                    Me.modRoot = "VELMELIN2"
                Case "VELMELIN2COVER"
                Case "VELMELIN2DIAMETER"
            End Select

            '
            ' Se il poligono non è codificato disabilita tutto
            '
            If UsePolValues Then
                ' Checking a box raises CheckedChanged, so StateChanged calls this method again
                ' with OnlyButton True.
                If chkSavePerc.Enabled Then chkSavePerc.Checked = True : panelCode.Enabled = True
                If chkSaveDiam.Enabled Then chkSaveDiam.Checked = True : panelCode.Enabled = True
                If chkSaveHeight.Enabled Then chkSaveHeight.Checked = True : panelCode.Enabled = True
            End If
        End If

        '
        ' Tasto Codifica
        '
        If chkSavePerc.Enabled And chkSavePerc.Checked Or chkSaveDiam.Enabled And chkSaveDiam.Checked Or _
         chkSaveHeight.Enabled And chkSaveHeight.Checked Then
            btCode.Enabled = True
        Else
            btCode.Enabled = False
        End If

        '
        ' Tasto Cancella
        '
        If chkSavePerc.Enabled Or chkSaveDiam.Enabled Or chkSaveHeight.Enabled Then
            panelCode.Enabled = True

        Else
            panelCode.Enabled = False
        End If
        ' Only modifier nodes can be deleted.
        Select Case aNode.ImageKey
            Case "ModMX", "ModHP", "ModEV", "ModEB"
                btDelete.Enabled = True
            Case "ModEL"
                btDelete.Enabled = True
            Case Else
                btDelete.Enabled = False
        End Select

        ResetStatus = True
    End Function

    '
    ' Aggiunta o sostituzione di un oggetto MODIFICATORE per il POLIGONO
    '
    Private Function ModAdd(ByVal FlagInit As Boolean, ByVal newUUID As String, ByVal newID As String, ByVal newAlias As VelmelinClassesModFromStringType, ByVal newValue As String) As Boolean
        Dim idx As Integer

        ModAdd = False

        If Not FlagInit And modExists Then
            For idx = 0 To UBound(modArray)
                If modArray(idx).ModUUID = newUUID And modArray(idx).ModAlias = newAlias Then
                    modArray(idx).ModValue = newValue
                    Return True
                End If
            Next
        Else
            modExists = False
        End If

        ' When modExists is False the single existing slot is reused instead of being grown.
        If modExists Then
            ReDim Preserve modArray(UBound(modArray) + 1)
        Else
            ReDim modArray(0)
        End If
        modArray(UBound(modArray)) = New VelmelinClassesModFromString(newUUID, newID, newAlias, newValue)
        modExists = True

        ModAdd = True
    End Function

    '
    ' Cancella un oggetto MODIFICATORE per il POLIGONO
    '
    Private Function ModDel(ByVal newUUID As String, ByVal newAlias As VelmelinClassesModFromStringType) As Boolean
        Dim idx As Integer
        Dim cpA As Integer

        ModDel = False

        If Not modExists Then Exit Function
        ' With a single entry the list is emptied by clearing modExists without comparing; the
        ' slot stays allocated.
        If modExists And UBound(modArray) = 0 Then modExists = False : Return True

        cpA = -1
        For idx = 0 To UBound(modArray)
            If modArray(idx).ModUUID = newUUID And modArray(idx).ModAlias = newAlias Then cpA = idx : Exit For
        Next
        If cpA >= 0 Then
            ' Entries are moved by copying their three fields into the preceding element.
            For idx = cpA + 1 To UBound(modArray)
                modArray(idx - 1).ModUUID = modArray(idx).ModUUID
                modArray(idx - 1).ModAlias = modArray(idx).ModAlias
                modArray(idx - 1).ModValue = modArray(idx).ModValue
            Next
        End If
        ReDim Preserve modArray(UBound(modArray) - 1)

        ModDel = True
    End Function

    ''' <summary>
    ''' Joins each entry's database form with "#", the separator FillObjectsList splits on; it
    ''' returns an empty string when modExists is False.
    ''' </summary>
    Private Function ModFullString() As String
        Dim modIdx As Integer

        ModFullString = String.Empty
        If modExists Then
            For modIdx = 0 To UBound(modArray)
                If modIdx > 0 Then ModFullString &= "#"
                ModFullString &= modArray(modIdx).ModFullStringDbf
            Next
        End If
    End Function

    '
    ' Funzione per calcolare l'intervallo di copertura
    '
    Public Function CoverInterval(ByVal aFormat As FormatIntervalType) As String
        Dim lowLim As String
        Dim highLim As String

        Dim tmpLow As Double
        Dim tmpHigh As Double
        Dim idx As Integer

        Dim TmpCoverage As String
        TmpCoverage = String.Empty

        '
        ' Create Actual Value
        '
        lowLim = Format(Me.COVERDIAMcoverage, "0.0").Replace(",", ".")
        If aFormat = velmelinModifyClass.FormatIntervalType.RealValue Then Return lowLim

        '
        ' Intervals
        '
        If COVERDIAMcoverageIntervals > 0 Then
            For idx = 0 To UBound(COVERDIAMcoverageManualIntervals, 2)
                tmpLow = ToDouble(COVERDIAMcoverageManualIntervals(0, idx), -1)
                tmpHigh = ToDouble(COVERDIAMcoverageManualIntervals(1, idx), -1)
                ' Intervals are half-open, except that the last one also takes its upper bound:
                ' with (0,10),(10,25),(25,100) a cover of 10 gives "10.0 25.0" and 100 gives "25.0
                ' 100.0".
                If COVERDIAMcoverage >= tmpLow And COVERDIAMcoverage < tmpHigh Then
                    lowLim = Format(tmpLow, "0.0").Replace(",", ".")
                    highLim = Format(tmpHigh, "0.0").Replace(",", ".")
                    TmpCoverage = lowLim & " " & highLim
                    Exit For
                ElseIf COVERDIAMcoverage = tmpHigh And idx = UBound(COVERDIAMcoverageManualIntervals, 2) Then
                    lowLim = Format(tmpLow, "0.0").Replace(",", ".")
                    highLim = Format(tmpHigh, "0.0").Replace(",", ".")
                    TmpCoverage = lowLim & " " & highLim
                    Exit For
                End If
            Next
        Else
            ' With intervals off, Report adds a label and a percent sign and both save formats
            ' return the bare value.
            Select Case aFormat
                Case FormatIntervalType.Report
                    TmpCoverage = My.Resources.InfoCoverPercentage & vbTab & lowLim & " %"
                Case FormatIntervalType.SaveDBF
                    TmpCoverage = lowLim
                Case FormatIntervalType.SaveVELMELIN3
                    TmpCoverage = lowLim
            End Select
        End If

        Return TmpCoverage
    End Function

    '
    ' Funzione per estrarre la stringa di LowLimit, Higher e TmpString
    '
    Public Function DiamSizeInterval(ByVal DiamOrSize As DiamSizeType, ByVal aFormat As FormatIntervalType) As String
        Dim value As Double
        Dim valueInterval As Single
        Dim actualLim As String
        Dim lowLim As String
        Dim highLim As String

        Dim valueIndex As Integer
        Dim TmpDiameter As String
        TmpDiameter = String.Empty

        '
        ' Create Actual Value
        '
        Select Case DiamOrSize
            Case DiamSizeType.Diameter
                value = Me.COVERDIAMdiameter
            Case DiamSizeType.AverageSize
                ' The area uses the diameter as a circle: a diameter of 4 gives pi times 2 times
                ' 2, about 12.566, shown as "12.6".
                value = Math.PI * (COVERDIAMdiameter / 2) * (COVERDIAMdiameter / 2)
        End Select
        actualLim = Format(value, "0.0").Replace(",", ".")
        If aFormat = velmelinModifyClass.FormatIntervalType.RealValue Then Return actualLim

        '
        ' Intervals
        '
        If COVERDIAMdiameterSize > 0 Then
            valueInterval = COVERDIAMdiameterSize
            ' Int floors to the bin: with a width of 10 a value of 23.4 gives bin 2, so "20.0
            ' 30.0" for SaveVELMELIN3 and "20.0-30.0" for SaveDBF. Area values are binned with the
            ' same width.
            valueIndex = Int(value / valueInterval)
            lowLim = Format(valueIndex * valueInterval, "0.0").Replace(",", ".")
            highLim = Format((valueIndex + 1) * valueInterval, "0.0").Replace(",", ".")

            Select Case aFormat
                Case FormatIntervalType.Report
                    Select Case DiamOrSize
                        Case DiamSizeType.Diameter
                            TmpDiameter = My.Resources.InfoCrownDiameter & vbTab & lowLim & "-" & highLim & vbTab & "(" & actualLim & ")"
                        Case DiamSizeType.AverageSize
                            TmpDiameter = My.Resources.InfoAverageSize & vbTab & lowLim & "-" & highLim & vbTab & "(" & actualLim & ")"
                    End Select
                Case FormatIntervalType.SaveDBF
                    TmpDiameter = lowLim & "-" & highLim
                Case FormatIntervalType.SaveVELMELIN3
                    Select Case DiamOrSize
                        Case DiamSizeType.Diameter
                            TmpDiameter = lowLim & " " & highLim
                        Case DiamSizeType.AverageSize
                            TmpDiameter = lowLim & " " & highLim
                    End Select
            End Select
        Else
            Select Case aFormat
                Case FormatIntervalType.Report
                    Select Case DiamOrSize
                        Case DiamSizeType.Diameter
                            TmpDiameter = My.Resources.InfoCrownDiameter & vbTab & actualLim
                        Case DiamSizeType.AverageSize
                            TmpDiameter = My.Resources.InfoAverageSize & vbTab & actualLim
                    End Select
                Case FormatIntervalType.SaveDBF
                    TmpDiameter = actualLim
                Case FormatIntervalType.SaveVELMELIN3
                    Select Case DiamOrSize
                        Case DiamSizeType.Diameter
                            TmpDiameter = actualLim
                        Case DiamSizeType.AverageSize
                            TmpDiameter = actualLim
                    End Select
            End Select
        End If

        Return TmpDiameter
    End Function

    '
    ' Funzione per calcolare l'intervallo di altezza
    '
    Public Function HeightInterval(ByVal aFormat As FormatIntervalType) As String
        Dim valueInterval As Single
        Dim actualLim As String
        Dim lowLim As String
        Dim highLim As String

        Dim valueIndex As Integer
        Dim TmpHeight As String
        TmpHeight = String.Empty

        '
        ' Create Actual Value
        '
        actualLim = Format(COVERDIAMdiameter * COVERDIAMheightFactor, "0.0").Replace(",", ".")
        If aFormat = velmelinModifyClass.FormatIntervalType.RealValue Then Return actualLim

        '
        ' Intervals
        '
        If COVERDIAMdiameterSize > 0 Then
            valueInterval = COVERDIAMdiameterSize
            ' The bin comes from the diameter, not the height: 23.4 with width 10 is bin 2, so
            ' bounds are 20 and 30 times 0.8, giving "16.0 24.0".
            valueIndex = Int(COVERDIAMdiameter / valueInterval)
            lowLim = Format(valueIndex * valueInterval * COVERDIAMheightFactor, "0.0").Replace(",", ".")
            highLim = Format((valueIndex + 1) * valueInterval * COVERDIAMheightFactor, "0.0").Replace(",", ".")

            Select Case aFormat
                Case FormatIntervalType.Report
                    TmpHeight = My.Resources.InfoCoverHeight & vbTab & lowLim & "-" & highLim & vbTab & "(" & actualLim & ")"
                Case FormatIntervalType.SaveDBF
                    TmpHeight = lowLim & "-" & highLim
                Case FormatIntervalType.SaveVELMELIN3
                    TmpHeight = lowLim & " " & highLim
            End Select
        Else
            Select Case aFormat
                Case FormatIntervalType.Report
                    TmpHeight = My.Resources.InfoCoverHeight & vbTab & actualLim
                Case FormatIntervalType.SaveDBF
                    TmpHeight = actualLim
                Case FormatIntervalType.SaveVELMELIN3
                    TmpHeight = actualLim
            End Select
        End If

        Return TmpHeight
    End Function

    ''' <summary>
    ''' Writes one attribute value to the selected polygons; it returns False without writing when
    ''' the value is longer than the field.
    ''' </summary>
    Public Function SaveValueToDbf(ByVal aTheme As String, ByVal anAttribute As String, ByVal aValue As String) As Boolean
        Dim FldLen As Integer

        SaveValueToDbf = False

        ' The length check runs on the already formatted string that callers pass in.
        FldLen = Servizio.AttributeLength(aTheme, FeatureType.Polygons, anAttribute)
        If aValue.Length > FldLen Then
            MsgBox(My.Resources.ErrorVelmelinModsStringTooMuchLong.Replace("%1", FldLen.ToString), MsgBoxStyle.Critical)
            Exit Function
        End If
        ' ONLYSELECTED limits the write to the current selection, which is why callers check or
        ' restore the polygon selection first.
        MainForm.ShArcMF.TNLexecute("THEME_ATTRIBSET |" & aTheme & "| POLYGON " & anAttribute & " " & aValue & " ONLYSELECTED")
        SaveValueToDbf = True
    End Function
End Class
