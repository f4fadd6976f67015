' Edits up to four polygon attribute sets of the current theme, each naming a code, user label,
' percentage and diameter field, and chooses which set is active, which set is the reference, an
' optional date per set and the legend type. On load, ReloadCurrentLCCSsettings copies the stored
' state from Pro.VELMELIN into the boxes and combos. ResetInterfacciaLCCSsettings and
' EnableButtonbtApply then keep the date pickers, legend boxes and Apply button in step with the
' user's choices, and the combo, activate, reference and date handlers call both after they react.
' Apply writes everything back to Pro.VELMELIN, applies it to the theme, loads the chosen legend
' and activates the matching viewer pane. StatusChecking and FlagLoadingCS are guard flags that
' stop the check handlers from reacting to changes the code makes itself.
Imports QUARELIO
Imports BralaRo.VELMELIN
Imports BralaRo.GeoVIS
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS

Public Class velmelinChangeSettings
    ''' <summary>
    ''' Set True while code changes the activate, reference or linked combo boxes, so
    ''' ChangedActivateCheck and ChangedReferenceCheck return at once instead of treating those
    ''' changes as user clicks.
    ''' </summary>
    Dim StatusChecking As Boolean = False
    ''' <summary>
    ''' True during construction, during Load and while the legend handler changes its own boxes.
    ''' While it is set, chkLegendSetting_CheckedChanged ignores events, so designer defaults and
    ''' the code's own checks load no legend.
    ''' </summary>
    Public FlagLoadingCS As Boolean = False

    ''' <summary>
    ''' The flag is raised before InitializeComponent so that checkbox states set by the designer do
    ''' not reach the legend handler; Load clears it only after the stored state is shown.
    ''' </summary>
    Sub New()
        FlagLoadingCS = True

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Sends the reset-owner command with this form's handle, the counterpart of the set-owner
    ''' command sent in Load, then redraws the viewers.
    ''' </summary>
    Private Sub velmelinChangeSettings_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Me.Handle.ToString)
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    ''' <summary>
    ''' Turns the none placeholder back into empty text on every combo, including the diameter ones,
    ''' so anything that reads the texts after closing finds an empty field rather than the
    ''' localized none label.
    ''' </summary>
    Private Sub velmelinChangeSettings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If cmbCode1.Text = My.Resources.InfoNone Then cmbCode1.Text = ""
        If cmbUser1.Text = My.Resources.InfoNone Then cmbUser1.Text = ""
        If cmbPerc1.Text = My.Resources.InfoNone Then cmbPerc1.Text = ""
        If cmbDiam1.Text = My.Resources.InfoNone Then cmbDiam1.Text = ""

        If cmbCode2.Text = My.Resources.InfoNone Then cmbCode2.Text = ""
        If cmbUser2.Text = My.Resources.InfoNone Then cmbUser2.Text = ""
        If cmbPerc2.Text = My.Resources.InfoNone Then cmbPerc2.Text = ""
        If cmbDiam2.Text = My.Resources.InfoNone Then cmbDiam2.Text = ""

        If cmbCode3.Text = My.Resources.InfoNone Then cmbCode3.Text = ""
        If cmbUser3.Text = My.Resources.InfoNone Then cmbUser3.Text = ""
        If cmbPerc3.Text = My.Resources.InfoNone Then cmbPerc3.Text = ""
        If cmbDiam3.Text = My.Resources.InfoNone Then cmbDiam3.Text = ""

        If cmbCode4.Text = My.Resources.InfoNone Then cmbCode4.Text = ""
        If cmbUser4.Text = My.Resources.InfoNone Then cmbUser4.Text = ""
        If cmbPerc4.Text = My.Resources.InfoNone Then cmbPerc4.Text = ""
        If cmbDiam4.Text = My.Resources.InfoNone Then cmbDiam4.Text = ""
    End Sub

    Private Sub velmelinChangeSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The owner command carries this form's window handle as text; FormClosed sends the
        ' matching reset with the same handle.
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Me.Handle.ToString)

        ' All captions come from localized resources; the group titles append the set number 1 to
        ' 4.
        Me.Text = My.Resources.ToolVelmelinChangePolygonsSettings
        chk1.Text = My.Resources.ButtonActivate
        chk2.Text = My.Resources.ButtonActivate
        chk3.Text = My.Resources.ButtonActivate
        chk4.Text = My.Resources.ButtonActivate
        ref1.Text = My.Resources.ButtonReference
        ref2.Text = My.Resources.ButtonReference
        ref3.Text = My.Resources.ButtonReference
        ref4.Text = My.Resources.ButtonReference
        btNew.Text = My.Resources.ButtonNewAttributes
        btCancel.Text = My.Resources.ButtonClose
        btApply.Text = My.Resources.ButtonApply

        grRef1.Text = My.Resources.ToolVelmelinSetAttrReference & " 1"
        grRef2.Text = My.Resources.ToolVelmelinSetAttrReference & " 2"
        grRef3.Text = My.Resources.ToolVelmelinSetAttrReference & " 3"
        grRef4.Text = My.Resources.ToolVelmelinSetAttrReference & " 4"

        lblCode1.Text = My.Resources.ToolVelmelinCode
        lblUser1.Text = My.Resources.ToolVelmelinUserLabel
        lblPerc1.Text = My.Resources.ToolVelmelinPerc
        lblDiam1.Text = My.Resources.ToolVelmelinDiam
        chkDate1.Text = My.Resources.ToolVelmelinSetRealDate

        lblCode2.Text = My.Resources.ToolVelmelinCode
        lblUser2.Text = My.Resources.ToolVelmelinUserLabel
        lblPerc2.Text = My.Resources.ToolVelmelinPerc
        lblDiam2.Text = My.Resources.ToolVelmelinDiam
        chkDate2.Text = My.Resources.ToolVelmelinSetRealDate

        lblCode3.Text = My.Resources.ToolVelmelinCode
        lblUser3.Text = My.Resources.ToolVelmelinUserLabel
        lblPerc3.Text = My.Resources.ToolVelmelinPerc
        lblDiam3.Text = My.Resources.ToolVelmelinDiam
        chkDate3.Text = My.Resources.ToolVelmelinSetRealDate

        lblCode4.Text = My.Resources.ToolVelmelinCode
        lblUser4.Text = My.Resources.ToolVelmelinUserLabel
        lblPerc4.Text = My.Resources.ToolVelmelinPerc
        lblDiam4.Text = My.Resources.ToolVelmelinDiam
        chkDate4.Text = My.Resources.ToolVelmelinSetRealDate

        chkMaskFields.Text = My.Resources.InfoVelmelinMaskFields

        lblStandardSingle.Text = My.Resources.InfoLegendStandardSingle
        lblVelmelinSingle.Text = My.Resources.InfoLegendVelmelinSingle
        lblVelmelinMultiple.Text = My.Resources.InfoLegendVelmelinMultiple

        'Caricamento date di classe
        If IsDate(Pro.VELMELIN.LCCSdate(0)) And Pro.VELMELIN.LCCSdate(0) >= dtp1.MinDate And Pro.VELMELIN.LCCSdate(0) <= dtp1.MaxDate Then
            ' A stored date is shown only when it parses as a date and lies inside the picker's
            ' MinDate to MaxDate range, because a DateTimePicker rejects values outside that
            ' range; the date box is then checked. Otherwise the picker is hidden and the box
            ' keeps its designer state. The same test is repeated for sets 2 to 4.
            dtp1.Value = Pro.VELMELIN.LCCSdate(0)
            chkDate1.Checked = True
        Else
            dtp1.Visible = False
        End If
        If IsDate(Pro.VELMELIN.LCCSdate(1)) And Pro.VELMELIN.LCCSdate(1) >= dtp2.MinDate And Pro.VELMELIN.LCCSdate(1) <= dtp2.MaxDate Then
            dtp2.Value = Pro.VELMELIN.LCCSdate(1)
            chkDate2.Checked = True
        Else
            dtp2.Visible = False
        End If
        If IsDate(Pro.VELMELIN.LCCSdate(2)) And Pro.VELMELIN.LCCSdate(2) >= dtp3.MinDate And Pro.VELMELIN.LCCSdate(2) <= dtp3.MaxDate Then
            dtp3.Value = Pro.VELMELIN.LCCSdate(2)
            chkDate3.Checked = True
        Else
            dtp3.Visible = False
        End If
        If IsDate(Pro.VELMELIN.LCCSdate(3)) And Pro.VELMELIN.LCCSdate(3) >= dtp4.MinDate And Pro.VELMELIN.LCCSdate(3) <= dtp4.MaxDate Then
            dtp4.Value = Pro.VELMELIN.LCCSdate(3)
            chkDate4.Checked = True
        Else
            dtp4.Visible = False
        End If

        ' The order matters: the combos must be filled and selected before
        ' ResetInterfacciaLCCSsettings reads their SelectedIndex to enable the date boxes, and
        ' FlagLoadingCS stays True until the end so the legend boxes set during the reload do not
        ' load a legend.
        ReloadCurrentLCCSsettings()
        ResetInterfacciaLCCSsettings()
        ' Apply starts disabled even when the loaded state is complete; the first user change runs
        ' EnableButtonbtApply.
        btApply.Enabled = False
        FlagLoadingCS = False
    End Sub

    '__________________________________________________________________________________________________

    Private Sub btNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btNew.Click
        ' The '#' marks in the prompt resource are turned into line breaks before the prompt is
        ' shown.
        Dim NewLCCSattr As String = InputBox(Replace(My.Resources.InfoVelmelinInsertRoot, "#", vbNewLine))
        ' InputBox returns an empty string when the user cancels or enters nothing, which beeps
        ' and stops. Longer roots are cut to six characters, so 'grassland' becomes 'grassl' and
        ' the four fields become 'grasslcode', 'grassluslb', 'grasslperc' and 'grassldiam'.
        If NewLCCSattr.Length < 1 Then AudioUtilities.Beep() : Exit Sub
        If NewLCCSattr.Length > 6 Then NewLCCSattr = NewLCCSattr.Substring(0, 6)

        'Check esistenza
        Dim NewVELMELINCodeAttr As String = NewLCCSattr & "code"
        Dim NewVELMELINUserAttr As String = NewLCCSattr & "uslb"
        Dim NewLCCSperc As String = NewLCCSattr & "perc"
        Dim NewVELMELINDiam As String = NewLCCSattr & "diam"
        Dim currAttr As String
        Dim tmpAttr As String()
        Dim ExistCodeAttr, ExistUserAttr, ExistPercAttr, ExistDiamAttr As Boolean
        ' The theme's polygon attribute names come back as one comma-separated string. Each name
        ' is compared case-insensitively with the four new names, so only the missing fields are
        ' created and an existing 'GrasslCode' counts as present.
        tmpAttr = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & Theme.CurTheme & "| POLYGON"), ",")
        For Each currAttr In tmpAttr
            If LCase(currAttr) = LCase(NewVELMELINCodeAttr) Then ExistCodeAttr = True
            If LCase(currAttr) = LCase(NewVELMELINUserAttr) Then ExistUserAttr = True
            If LCase(currAttr) = LCase(NewLCCSperc) Then ExistPercAttr = True
            If LCase(currAttr) = LCase(NewVELMELINDiam) Then ExistDiamAttr = True
        Next
        ' Each missing field is added by an ADDITEM command that names the theme, the polygon
        ' layer and the field, followed by 'C 100 0' for the code and diameter fields or 'C 255 0'
        ' for the user label and percentage fields.
        If ExistCodeAttr = False Then MainForm.ShArcMF.TNLexecute("ADDITEM |" & Theme.CurTheme & "| POLYGON " & NewVELMELINCodeAttr & " C 100 0")
        If ExistUserAttr = False Then MainForm.ShArcMF.TNLexecute("ADDITEM |" & Theme.CurTheme & "| POLYGON " & NewVELMELINUserAttr & " C 255 0")
        If ExistPercAttr = False Then MainForm.ShArcMF.TNLexecute("ADDITEM |" & Theme.CurTheme & "| POLYGON " & NewLCCSperc & " C 255 0")
        If ExistDiamAttr = False Then MainForm.ShArcMF.TNLexecute("ADDITEM |" & Theme.CurTheme & "| POLYGON " & NewVELMELINDiam & " C 100 0")
        ' Rebuilding the combo lists is what makes the new fields available for choice in every
        ' set.
        ReloadCurrentLCCSsettings()
    End Sub

    Private Sub btCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    Private Sub btApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btApply.Click
        '-------------------------------------------------------------------------------------------------------------
        'reset SetIndexReference SetIndexActive
        Dim i As Integer
        ' One space-separated settings string per set, indexes 0 to 3 for sets 1 to 4.
        Dim NewSettings(3) As String
        Dim DateFromDTP(3) As Date
        Dim IsSetActiveState As Boolean = False

        ' The activate boxes are tested in order, so if more than one were checked the
        ' lowest-numbered set would win; ChangedActivateCheck keeps at most one of them checked
        ' after a user click. -1 is passed when none is checked.
        If chk1.Checked Then
            Pro.VELMELIN.SetIndexActive(0)
            IsSetActiveState = True
        ElseIf chk2.Checked Then
            Pro.VELMELIN.SetIndexActive(1)
            IsSetActiveState = True
        ElseIf chk3.Checked Then
            Pro.VELMELIN.SetIndexActive(2)
            IsSetActiveState = True
        ElseIf chk4.Checked Then
            Pro.VELMELIN.SetIndexActive(3)
            IsSetActiveState = True
        Else
            Pro.VELMELIN.SetIndexActive(-1)
        End If
        ' No activate box is checked, so the loop makes each set that Pro.VELMELIN.IsSet reports active in
        ' turn. It does not stop early, so the highest-numbered such set wins. For example, if
        ' sets 1 and 3 are set, set 3 becomes active.
        If IsSetActiveState = False Then
            For i = 0 To 3
                If Pro.VELMELIN.IsSet(i) Then Pro.VELMELIN.SetIndexActive(i) : IsSetActiveState = True
            Next
        End If
        If IsSetActiveState = False Then
            ' When neither a checked box nor the IsSet loop gave an active set, set 1 receives the
            ' '<default>' settings and is made active. Every path therefore ends with a
            ' SetIndexActive call for an index from 0 to 3.
            Pro.VELMELIN.EditSettings(0, "<default>")
            Pro.VELMELIN.SetIndexActive(0)
        End If

        ' The reference index follows the same first-checked order. Unlike the active index it may
        ' stay -1, because the reference boxes can all be cleared by the user.
        If ref1.Checked Then
            Pro.VELMELIN.SetIndexReference(0)
        ElseIf ref2.Checked Then
            Pro.VELMELIN.SetIndexReference(1)
        ElseIf ref3.Checked Then
            Pro.VELMELIN.SetIndexReference(2)
        ElseIf ref4.Checked Then
            Pro.VELMELIN.SetIndexReference(3)
        Else
            Pro.VELMELIN.SetIndexReference(-1)
        End If

        ' Each set is sent as its code, user, percentage and diameter names joined by single
        ' spaces. An empty combo still contributes its separator, so a set with no diameter gives
        ' a string such as 'lc_code lc_uslb lc_perc ' with a trailing space.
        NewSettings(0) = cmbCode1.Text & " " & cmbUser1.Text & " " & cmbPerc1.Text & " " & cmbDiam1.Text
        NewSettings(1) = cmbCode2.Text & " " & cmbUser2.Text & " " & cmbPerc2.Text & " " & cmbDiam2.Text
        NewSettings(2) = cmbCode3.Text & " " & cmbUser3.Text & " " & cmbPerc3.Text & " " & cmbDiam3.Text
        NewSettings(3) = cmbCode4.Text & " " & cmbUser4.Text & " " & cmbPerc4.Text & " " & cmbDiam4.Text
        ' The settings strings are written before the dates, and ApplySettings is called last,
        ' once every value is in place.
        Pro.VELMELIN.EditSettings(NewSettings, -1, -1)

        ' A date is kept only when its box is both checked and enabled.
        ' ResetInterfacciaLCCSsettings enables the box only when the set's code, user and
        ' percentage are chosen; in every other case the stored date is cleared to Nothing.
        If chkDate1.Checked And chkDate1.Enabled = True Then
            Pro.VELMELIN.LCCSdate(0) = dtp1.Value
        Else
            Pro.VELMELIN.LCCSdate(0) = Nothing
        End If
        If chkDate2.Checked And chkDate2.Enabled = True Then
            Pro.VELMELIN.LCCSdate(1) = dtp2.Value
        Else
            Pro.VELMELIN.LCCSdate(1) = Nothing
        End If
        If chkDate3.Checked And chkDate3.Enabled = True Then
            Pro.VELMELIN.LCCSdate(2) = dtp3.Value
        Else
            Pro.VELMELIN.LCCSdate(2) = Nothing
        End If
        If chkDate4.Checked And chkDate4.Enabled = True Then
            Pro.VELMELIN.LCCSdate(3) = dtp4.Value
        Else
            Pro.VELMELIN.LCCSdate(3) = Nothing
        End If

        ' ApplySettings receives the main form's map control and the current theme name, followed
        ' by two empty strings.
        With MainForm
            Pro.VELMELIN.ApplySettings(.ShArcMF, Theme.CurTheme, "", "")
        End With

        ' The legend box that is checked decides which legend is loaded for the main polygon
        ' layer; chkLegendSetting_CheckedChanged keeps one of the three checked.
        If chkStandardSingle.Checked Then
            LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, BralaRo.VELMELIN.General.VELMELINLegendType.StandardSingle, "")
        ElseIf chkVelmelinSingle.Checked Then
            LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, BralaRo.VELMELIN.General.VELMELINLegendType.VelmelinSingle, "")
        ElseIf chkVelmelinMultiple.Checked Then
            LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, BralaRo.VELMELIN.General.VELMELINLegendType.VelmelinMultiple, "")
        End If

        ' These enable states stay only until ResetInterfacciaLCCSsettings runs again, because it
        ' sets them from Pro.VELMELIN.IsLoaded.
        If IsMultipleEnable() Then
            ' The multiple legend needs at least two complete sets and a checked activate box on a
            ' complete set, as counted by IsMultipleEnable.
            chkVelmelinMultiple.Enabled = True
            lblVelmelinMultiple.Enabled = True
        Else
            chkVelmelinMultiple.Enabled = False
            lblVelmelinMultiple.Enabled = False
            ' If the multiple legend is chosen but is no longer allowed, the choice falls back to
            ' the single VELMELIN legend.
            If chkVelmelinMultiple.Checked Then
                ' Checking chkVelmelinSingle here fires chkLegendSetting_CheckedChanged, since
                ' FlagLoadingCS is False. That handler already loads the single legend and
                ' refreshes, so the next line loads it a second time.
                chkVelmelinSingle.Checked = True
                LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, BralaRo.VELMELIN.General.VELMELINLegendType.VelmelinSingle, "")
            End If
        End If

        ' The active index picks a viewer pane. In a horizontal split only indexes 0 and 1 are
        ' accepted, in a vertical split only 0 and 2, and with both splits any index; a single
        ' view activates nothing. For example, active set 3 (index 2) in a horizontal split only
        ' shows the warning, and no pane is activated.
        Dim ind As Integer = Pro.VELMELIN.GetIndexActive()
        Select Case MainForm.ShArcMultiViewerMain.ViewMode
            Case MultiViewerMode.SingleView
            Case MultiViewerMode.SplitHorizontal
                If ind = 0 Or ind = 1 Then
                    MainForm.ShArcMultiViewerMain(ind).Activate = True
                Else
                    MsgBox("WARNING: when two horizontal windows are selected you should use settings 1 and 2")
                End If
            Case MultiViewerMode.SplitVertical
                If ind = 0 Or ind = 2 Then
                    MainForm.ShArcMultiViewerMain(ind).Activate = True
                Else
                    MsgBox("WARNING: when two vertical windows are selected you should use settings 1 and 3")
                End If
            Case MultiViewerMode.SplitBoth
                MainForm.ShArcMultiViewerMain(ind).Activate = True
        End Select
        MainForm.ShArcMultiViewerMain.Refresh()

        ' Disabled again, so a further Apply needs a new change.
        btApply.Enabled = False
        ' Apply closes the dialog once the settings are read: with the result on the button, Mono
        ' closes the form, blanking the InfoNone combos, before this handler runs.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Builds a marker string in btApply.Tag. It holds 'chkN' for the first checked activate box
    ''' whose set has a code, user and percentage chosen, then 'refN' for the first reference box
    ''' that passes the same test. Item 0 is the none placeholder, so '&gt; 0' means a real field,
    ''' and the diameter is not required. Only the 'chk' part decides the button. For example, chk2
    ''' and ref4 on complete sets give 'chk2ref4' and enable Apply; a valid ref4 alone gives 'ref4'
    ''' and leaves Apply disabled.
    ''' </summary>
    Private Sub EnableButtonbtApply()
        btApply.Tag = ""
        If chk1.Checked And cmbCode1.SelectedIndex > 0 And cmbUser1.SelectedIndex > 0 And cmbPerc1.SelectedIndex > 0 Then
            btApply.Tag &= "chk1"
        ElseIf chk2.Checked And cmbCode2.SelectedIndex > 0 And cmbUser2.SelectedIndex > 0 And cmbPerc2.SelectedIndex > 0 Then
            btApply.Tag &= "chk2"
        ElseIf chk3.Checked And cmbCode3.SelectedIndex > 0 And cmbUser3.SelectedIndex > 0 And cmbPerc3.SelectedIndex > 0 Then
            btApply.Tag &= "chk3"
        ElseIf chk4.Checked And cmbCode4.SelectedIndex > 0 And cmbUser4.SelectedIndex > 0 And cmbPerc4.SelectedIndex > 0 Then
            btApply.Tag &= "chk4"
        End If
        If ref1.Checked And cmbCode1.SelectedIndex > 0 And cmbUser1.SelectedIndex > 0 And cmbPerc1.SelectedIndex > 0 Then
            btApply.Tag &= "ref1"
        ElseIf ref2.Checked And cmbCode2.SelectedIndex > 0 And cmbUser2.SelectedIndex > 0 And cmbPerc2.SelectedIndex > 0 Then
            btApply.Tag &= "ref2"
        ElseIf ref3.Checked And cmbCode3.SelectedIndex > 0 And cmbUser3.SelectedIndex > 0 And cmbPerc3.SelectedIndex > 0 Then
            btApply.Tag &= "ref3"
        ElseIf ref4.Checked And cmbCode4.SelectedIndex > 0 And cmbUser4.SelectedIndex > 0 And cmbPerc4.SelectedIndex > 0 Then
            btApply.Tag &= "ref4"
        End If

        'Stabilisco se posso abilitare il pulsante btApply
        If InStr(btApply.Tag, "chk") > 0 Then
            btApply.Enabled = True
        Else
            btApply.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' This reloads the activate/reference boxes and the combo selections from the stored VELMELIN
    ''' state, so any changes not yet applied are lost. StatusChecking silences the check handlers
    ''' while the boxes mirror the stored indexes.
    ''' </summary>
    Public Sub ReloadCurrentLCCSsettings()
        ' The flag covers only the check-box updates below; the combo updates further down are not
        ' inside it.
        StatusChecking = True
        chk1.Checked = False : chk2.Checked = False : chk3.Checked = False : chk4.Checked = False
        ' All four boxes are cleared first, then only the box at the stored index is checked; any
        ' other index, such as -1, leaves all four clear.
        Select Case Pro.VELMELIN.GetIndexActive()
            Case 0 : chk1.Checked = True
            Case 1 : chk2.Checked = True
            Case 2 : chk3.Checked = True
            Case 3 : chk4.Checked = True
        End Select
        ref1.Checked = False : ref2.Checked = False : ref3.Checked = False : ref4.Checked = False
        Select Case Pro.VELMELIN.GetIndexReference()
            Case 0 : ref1.Checked = True
            Case 1 : ref2.Checked = True
            Case 2 : ref3.Checked = True
            Case 3 : ref4.Checked = True
        End Select
        StatusChecking = False

        Dim e As String = Theme.CurTheme
        Dim currAttr As String
        Dim tmpAttr As String()

        ' The same comma-separated list of polygon attribute names feeds all sixteen combos.
        tmpAttr = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & e & "| POLYGON"), ",")
        If tmpAttr.Length < 1 Then Me.Hide()

        ' Clearing the items and the text first drops names left over from an earlier theme or
        ' mask setting.
        cmbCode1.Items.Clear()
        cmbUser1.Items.Clear()
        cmbPerc1.Items.Clear()
        cmbDiam1.Items.Clear()
        cmbCode2.Items.Clear()
        cmbUser2.Items.Clear()
        cmbPerc2.Items.Clear()
        cmbDiam2.Items.Clear()
        cmbCode3.Items.Clear()
        cmbUser3.Items.Clear()
        cmbPerc3.Items.Clear()
        cmbDiam3.Items.Clear()
        cmbCode4.Items.Clear()
        cmbUser4.Items.Clear()
        cmbPerc4.Items.Clear()
        cmbDiam4.Items.Clear()

        cmbCode1.Text = String.Empty
        cmbUser1.Text = String.Empty
        cmbPerc1.Text = String.Empty
        cmbDiam1.Text = String.Empty
        cmbCode2.Text = String.Empty
        cmbUser2.Text = String.Empty
        cmbPerc2.Text = String.Empty
        cmbDiam2.Text = String.Empty
        cmbCode3.Text = String.Empty
        cmbUser3.Text = String.Empty
        cmbPerc3.Text = String.Empty
        cmbDiam3.Text = String.Empty
        cmbCode4.Text = String.Empty
        cmbUser4.Text = String.Empty
        cmbPerc4.Text = String.Empty
        cmbDiam4.Text = String.Empty

        ' The none placeholder is always item 0, so SelectedIndex 0 means no field and real fields
        ' start at 1. Every 'SelectedIndex > 0' test in this form depends on this order.
        cmbCode1.Items.Add(My.Resources.InfoNone)
        cmbUser1.Items.Add(My.Resources.InfoNone)
        cmbPerc1.Items.Add(My.Resources.InfoNone)
        cmbDiam1.Items.Add(My.Resources.InfoNone)
        cmbCode2.Items.Add(My.Resources.InfoNone)
        cmbUser2.Items.Add(My.Resources.InfoNone)
        cmbPerc2.Items.Add(My.Resources.InfoNone)
        cmbDiam2.Items.Add(My.Resources.InfoNone)
        cmbCode3.Items.Add(My.Resources.InfoNone)
        cmbUser3.Items.Add(My.Resources.InfoNone)
        cmbPerc3.Items.Add(My.Resources.InfoNone)
        cmbDiam3.Items.Add(My.Resources.InfoNone)
        cmbCode4.Items.Add(My.Resources.InfoNone)
        cmbUser4.Items.Add(My.Resources.InfoNone)
        cmbPerc4.Items.Add(My.Resources.InfoNone)
        cmbDiam4.Items.Add(My.Resources.InfoNone)

        For Each currAttr In tmpAttr
            With currAttr
                ' Names shorter than four characters go straight into the code lists, because the
                ' tests below take the last four or the first three characters of a name.
                If .Length < 4 Then
                    'se non le ha, stampa cmq il nome dell'attributo
                    cmbCode1.Items.Add(.ToString)
                    cmbCode2.Items.Add(.ToString)
                    cmbCode3.Items.Add(.ToString)
                    cmbCode4.Items.Add(.ToString)
                ElseIf chkMaskFields.Checked = False Or _
                            (LCase(.Substring(.Length - 4, 4)) <> "uslb" And _
                             LCase(.Substring(.Length - 4, 4)) <> "user" And _
                             LCase(.Substring(0, 3)) <> "ul_" And LCase(.ToString) <> "userlabel" And _
                             LCase(.Substring(.Length - 4, 4)) <> "perc" And _
                             LCase(.Substring(0, 3)) <> "pe_" And _
                             LCase(.Substring(.Length - 4, 4)) <> "diam" And _
                             LCase(.Substring(0, 3)) <> "di_" And _
                             Not (LCase(.Substring(.Length - 3, 3)) = "_uc" And .Length = 7) And _
                             Not (LCase(.Substring(.Length - 3, 3)) = "_pc" And .Length = 7) And _
                             Not (LCase(.Substring(.Length - 3, 3)) = "_dc" And .Length = 7) And _
                             Not (LCase(.Substring(0, 3)) = "uc_" And .Length = 7) And _
                             Not (LCase(.Substring(0, 3)) = "pc_" And .Length = 7) And _
                             Not (LCase(.Substring(0, 3)) = "dc_" And .Length = 7) And _
                             Not (LCase(.Substring(.Length - 3, 3)) = "_uu" And .Length = 7) And _
                             Not (LCase(.Substring(.Length - 3, 3)) = "_pu" And .Length = 7) And _
                             Not (LCase(.Substring(.Length - 3, 3)) = "_du" And .Length = 7) And _
                             Not (LCase(.Substring(0, 3)) = "uu_" And .Length = 7) And _
                             Not (LCase(.Substring(0, 3)) = "pu_" And .Length = 7) And _
                             Not (LCase(.Substring(0, 3)) = "du_" And .Length = 7)) Then
                    ' With masking off, every name is offered as a code. With masking on, names
                    ' that look like user label, percentage or diameter fields are kept out of the
                    ' code lists. These are names ending in uslb, user, perc or diam, names
                    ' starting with ul_, pe_ or di_, the exact name userlabel, and seven-character
                    ' names that end in _uc, _pc, _dc, _uu, _pu or _du or start with uc_, pc_,
                    ' dc_, uu_, pu_ or du_. So 'forestuslb' and 'abcd_pc' are masked, while
                    ' 'abcde_pc', which has eight characters, is not.
                    cmbCode1.Items.Add(.ToString)
                    cmbCode2.Items.Add(.ToString)
                    cmbCode3.Items.Add(.ToString)
                    cmbCode4.Items.Add(.ToString)
                End If
                ' The user, percentage and diameter lists take every name, whether or not masking
                ' hides it from the code lists.
                cmbUser1.Items.Add(.ToString)
                cmbUser2.Items.Add(.ToString)
                cmbUser3.Items.Add(.ToString)
                cmbUser4.Items.Add(.ToString)
                cmbPerc1.Items.Add(.ToString)
                cmbPerc2.Items.Add(.ToString)
                cmbPerc3.Items.Add(.ToString)
                cmbPerc4.Items.Add(.ToString)
                cmbDiam1.Items.Add(.ToString)
                cmbDiam2.Items.Add(.ToString)
                cmbDiam3.Items.Add(.ToString)
                cmbDiam4.Items.Add(.ToString)
                ' Each stored field name of each set is matched case-insensitively, and Text is
                ' set to the spelling used in the theme. Setting Text to an item's text selects
                ' that item, so a match gives a SelectedIndex above 0. A stored name that is not
                ' in the theme leaves the combo with empty text.
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetCode(0)) Then cmbCode1.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetUser(0)) Then cmbUser1.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetPerc(0)) Then cmbPerc1.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetDiam(0)) Then cmbDiam1.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetCode(1)) Then cmbCode2.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetUser(1)) Then cmbUser2.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetPerc(1)) Then cmbPerc2.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetDiam(1)) Then cmbDiam2.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetCode(2)) Then cmbCode3.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetUser(2)) Then cmbUser3.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetPerc(2)) Then cmbPerc3.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetDiam(2)) Then cmbDiam3.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetCode(3)) Then cmbCode4.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetUser(3)) Then cmbUser4.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetPerc(3)) Then cmbPerc4.Text = .ToString
                If LCase(.ToString) = LCase(Pro.VELMELIN.GetDiam(3)) Then cmbDiam4.Text = .ToString
            End With
        Next

        'Visualizza le label radio
        chkStandardSingle.Tag = False
        chkVelmelinSingle.Tag = False
        chkVelmelinMultiple.Tag = False
        ' Each legend box's Tag records whether it shows the current legend type;
        ' chkLegendSetting_CheckedChanged uses the Tag to check that box again when the user
        ' clears the last one. Outside Load, FlagLoadingCS is False, so a box whose state changes
        ' here runs the legend handler.
        Select Case BralaRo.VELMELIN.General.VELMELINCurLegendType
            Case BralaRo.VELMELIN.General.VELMELINLegendType.StandardSingle
                chkStandardSingle.Checked = True : chkStandardSingle.Tag = True
                chkVelmelinSingle.Checked = False
                chkVelmelinMultiple.Checked = False
            Case BralaRo.VELMELIN.General.VELMELINLegendType.VelmelinSingle
                chkStandardSingle.Checked = False
                chkVelmelinSingle.Checked = True : chkVelmelinSingle.Tag = True
                chkVelmelinMultiple.Checked = False
            Case BralaRo.VELMELIN.General.VELMELINLegendType.VelmelinMultiple
                chkStandardSingle.Checked = False
                chkVelmelinSingle.Checked = False
                chkVelmelinMultiple.Checked = True : chkVelmelinMultiple.Tag = True
        End Select

    End Sub

    ''' <summary>
    ''' Recomputes enable and visible states from the current combo selections and the loaded
    ''' VELMELIN state, without touching any stored setting. Each call forces chk1 and reference
    ''' groups 2 to 4 to be visible. The two VELMELIN legend boxes are enabled only when
    ''' Pro.VELMELIN.IsLoaded(False) is True.
    ''' </summary>
    Public Sub ResetInterfacciaLCCSsettings()

        Me.Text = My.Resources.ToolVelmelinChangePolygonsSettings

        chk1.Visible = True
        grRef2.Visible = True
        grRef3.Visible = True
        grRef4.Visible = True

        If Pro.VELMELIN.IsLoaded(False) = False Then
            chkVelmelinSingle.Enabled = False
            lblVelmelinSingle.Enabled = False
            chkVelmelinMultiple.Enabled = False
            lblVelmelinMultiple.Enabled = False
        Else
            chkVelmelinSingle.Enabled = True
            lblVelmelinSingle.Enabled = True
            chkVelmelinMultiple.Enabled = True
            lblVelmelinMultiple.Enabled = True
        End If

        ' A set's date box can be used only when its code, user and percentage are chosen, and its
        ' picker is shown only when the box is also checked. A set that loses a field hides its
        ' picker but keeps the box's checked state, and Apply then clears that set's date.
        chkDate1.Enabled = cmbCode1.SelectedIndex > 0 And cmbUser1.SelectedIndex > 0 And cmbPerc1.SelectedIndex > 0
        chkDate2.Enabled = cmbCode2.SelectedIndex > 0 And cmbUser2.SelectedIndex > 0 And cmbPerc2.SelectedIndex > 0
        chkDate3.Enabled = cmbCode3.SelectedIndex > 0 And cmbUser3.SelectedIndex > 0 And cmbPerc3.SelectedIndex > 0
        chkDate4.Enabled = cmbCode4.SelectedIndex > 0 And cmbUser4.SelectedIndex > 0 And cmbPerc4.SelectedIndex > 0
        dtp1.Visible = chkDate1.Checked And chkDate1.Enabled
        dtp2.Visible = chkDate2.Checked And chkDate2.Enabled
        dtp3.Visible = chkDate3.Checked And chkDate3.Enabled
        dtp4.Visible = chkDate4.Checked And chkDate4.Enabled
    End Sub

    ''' <summary>
    ''' Runs when a code, user or percentage combo changes. The diameter combos are not wired here,
    ''' so changing only a diameter does not recompute the dates or the Apply button. The sender's
    ''' Name is read late-bound to tell the four code combos apart; the user and percentage combos
    ''' skip straight to the two refresh calls at the end.
    ''' </summary>
    Friend Sub ManageInterfaccia(ByVal sender As System.Object, ByVal e As System.EventArgs) _
              Handles cmbCode1.SelectedIndexChanged, cmbUser1.SelectedIndexChanged, cmbPerc1.SelectedIndexChanged, _
              cmbCode2.SelectedIndexChanged, cmbUser2.SelectedIndexChanged, cmbPerc2.SelectedIndexChanged, _
              cmbCode3.SelectedIndexChanged, cmbUser3.SelectedIndexChanged, cmbPerc3.SelectedIndexChanged, _
              cmbCode4.SelectedIndexChanged, cmbUser4.SelectedIndexChanged, cmbPerc4.SelectedIndexChanged
        'Query by attribute serve soltanto a cercare userlabel e percentuali in funzione della prima scelta
        If (sender.name = "cmbCode1" Or sender.name = "cmbCode2" Or sender.name = "cmbCode3" Or sender.name = "cmbCode4") Then
            ' The attribute list is requested again on each code change, so the lookups see the
            ' theme's current fields, including any that btNew added.
            Dim AttributeNames As String() = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & Theme.CurTheme & "| POLYGON"), ",")
            Dim TXTtemp As String
            Select Case sender.Name
                Case "cmbCode1"
                    ' Choosing the none placeholder as a set's code sets its other three fields to
                    ' none and clears its activate and reference boxes. This runs under
                    ' StatusChecking, so the check handlers do not react.
                    If cmbCode1.Text = My.Resources.InfoNone Then
                        StatusChecking = True
                        cmbUser1.Text = My.Resources.InfoNone
                        cmbPerc1.Text = My.Resources.InfoNone
                        cmbDiam1.Text = My.Resources.InfoNone
                        chk1.Checked = False : ref1.Checked = False
                        StatusChecking = False
                    Else
                        ' For a real code, each Find call looks for a matching user, percentage or
                        ' diameter field in the list. An empty result leaves the current choice
                        ' unchanged instead of blanking it.
                        TXTtemp = Pro.VELMELIN.FindUserlabelAttribute(cmbCode1.Text, AttributeNames) : If TXTtemp <> String.Empty Then cmbUser1.Text = TXTtemp
                        TXTtemp = Pro.VELMELIN.FindPercAttribute(cmbCode1.Text, AttributeNames) : If TXTtemp <> String.Empty Then cmbPerc1.Text = TXTtemp
                        TXTtemp = Pro.VELMELIN.FindDiamAttribute(cmbCode1.Text, AttributeNames) : If TXTtemp <> String.Empty Then cmbDiam1.Text = TXTtemp
                    End If
                Case "cmbCode2"
                    If cmbCode2.Text = My.Resources.InfoNone Then
                        StatusChecking = True
                        cmbUser2.Text = My.Resources.InfoNone
                        cmbPerc2.Text = My.Resources.InfoNone
                        cmbDiam2.Text = My.Resources.InfoNone
                        chk2.Checked = False : ref2.Checked = False
                        StatusChecking = False
                    Else
                        TXTtemp = Pro.VELMELIN.FindUserlabelAttribute(cmbCode2.Text, AttributeNames) : If TXTtemp <> String.Empty Then cmbUser2.Text = TXTtemp
                        TXTtemp = Pro.VELMELIN.FindPercAttribute(cmbCode2.Text, AttributeNames) : If TXTtemp <> String.Empty Then cmbPerc2.Text = TXTtemp
                        TXTtemp = Pro.VELMELIN.FindDiamAttribute(cmbCode2.Text, AttributeNames) : If TXTtemp <> String.Empty Then cmbDiam2.Text = TXTtemp
                    End If
                Case "cmbCode3"
                    If cmbCode3.Text = My.Resources.InfoNone Then
                        StatusChecking = True
                        cmbUser3.Text = My.Resources.InfoNone
                        cmbPerc3.Text = My.Resources.InfoNone
                        cmbDiam3.Text = My.Resources.InfoNone
                        chk3.Checked = False : ref3.Checked = False
                        StatusChecking = False
                    Else
                        TXTtemp = Pro.VELMELIN.FindUserlabelAttribute(cmbCode3.Text, AttributeNames) : If TXTtemp <> String.Empty Then cmbUser3.Text = TXTtemp
                        TXTtemp = Pro.VELMELIN.FindPercAttribute(cmbCode3.Text, AttributeNames) : If TXTtemp <> String.Empty Then cmbPerc3.Text = TXTtemp
                        TXTtemp = Pro.VELMELIN.FindDiamAttribute(cmbCode3.Text, AttributeNames) : If TXTtemp <> String.Empty Then cmbDiam3.Text = TXTtemp
                    End If
                Case "cmbCode4"
                    If cmbCode4.Text = My.Resources.InfoNone Then
                        StatusChecking = True
                        cmbUser4.Text = My.Resources.InfoNone
                        cmbPerc4.Text = My.Resources.InfoNone
                        cmbDiam4.Text = My.Resources.InfoNone
                        chk4.Checked = False : ref4.Checked = False
                        StatusChecking = False
                    Else
                        TXTtemp = Pro.VELMELIN.FindUserlabelAttribute(cmbCode4.Text, AttributeNames) : If TXTtemp <> String.Empty Then cmbUser4.Text = TXTtemp
                        TXTtemp = Pro.VELMELIN.FindPercAttribute(cmbCode4.Text, AttributeNames) : If TXTtemp <> String.Empty Then cmbPerc4.Text = TXTtemp
                        TXTtemp = Pro.VELMELIN.FindDiamAttribute(cmbCode4.Text, AttributeNames) : If TXTtemp <> String.Empty Then cmbDiam4.Text = TXTtemp
                    End If
            End Select
        End If
        ' Both refresh calls run for every wired combo, whatever branch was taken above.
        ResetInterfacciaLCCSsettings()
        EnableButtonbtApply()
    End Sub

    ''' <summary>
    ''' Makes the activate boxes act as a single choice that a click cannot empty. A check is undone
    ''' when its set lacks a code, user or percentage; otherwise the same set's reference box and
    ''' the other three activate boxes are cleared. Unchecking a box directly is reverted at once,
    ''' so the active set changes only by checking another one, or is cleared when its code becomes
    ''' none. For example, with chk1 and ref2 checked, checking chk2 on a complete set 2 leaves only
    ''' chk2 checked and no reference.
    ''' </summary>
    Private Sub ChangedActivateCheck(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk1.CheckedChanged, chk2.CheckedChanged, chk3.CheckedChanged, chk4.CheckedChanged
        'CheckBox multiplo: ok
        'CheckBox essenziale di tipo 1 in 4: ok
        'Deve poter essere settato se tutti i campi Code User Perc sono valorizzati
        If StatusChecking = True Then Exit Sub
        If sender.checked = True Then
            ' Raised for every change below, so the reverted or cleared boxes do not re-enter this
            ' handler or ChangedReferenceCheck.
            StatusChecking = True
            ' A rejected check exits before ResetInterfacciaLCCSsettings and EnableButtonbtApply,
            ' because the boxes end up as they were.
            If sender.Name = "chk1" And (cmbCode1.SelectedIndex <= 0 Or cmbUser1.SelectedIndex <= 0 Or cmbPerc1.SelectedIndex <= 0) Then
                sender.Checked = False
                StatusChecking = False : Exit Sub
            ElseIf sender.Name = "chk2" And (cmbCode2.SelectedIndex <= 0 Or cmbUser2.SelectedIndex <= 0 Or cmbPerc2.SelectedIndex <= 0) Then
                sender.Checked = False
                StatusChecking = False : Exit Sub
            ElseIf sender.Name = "chk3" And (cmbCode3.SelectedIndex <= 0 Or cmbUser3.SelectedIndex <= 0 Or cmbPerc3.SelectedIndex <= 0) Then
                sender.Checked = False
                StatusChecking = False : Exit Sub
            ElseIf sender.Name = "chk4" And (cmbCode4.SelectedIndex <= 0 Or cmbUser4.SelectedIndex <= 0 Or cmbPerc4.SelectedIndex <= 0) Then
                sender.Checked = False
                StatusChecking = False : Exit Sub
            End If
            'Disabilito le relative checkRef
            If sender.name = "chk1" And ref1.Checked Then
                ref1.Checked = False
            End If
            If sender.name = "chk2" And ref2.Checked Then
                ref2.Checked = False
            End If
            If sender.name = "chk3" And ref3.Checked Then
                ref3.Checked = False
            End If
            If sender.name = "chk4" And ref4.Checked Then
                ref4.Checked = False
            End If
            'Disattivo i check activate che non centrano la direttiva
            If chk1.Name <> sender.name Then chk1.Checked = False
            If chk2.Name <> sender.name Then chk2.Checked = False
            If chk3.Name <> sender.name Then chk3.Checked = False
            If chk4.Name <> sender.name Then chk4.Checked = False
            StatusChecking = False
        Else
            ' The reverting assignment fires this handler again, and StatusChecking turns that
            ' call away.
            StatusChecking = True : sender.Checked = True : StatusChecking = False
        End If
        ResetInterfacciaLCCSsettings()
        EnableButtonbtApply()
    End Sub

    ''' <summary>
    ''' Mirrors ChangedActivateCheck for the reference boxes, with one difference: there is no
    ''' unchecking branch. A reference box can therefore be cleared by a click, leaving no
    ''' reference, which Apply sends as -1. Checking a reference clears the activate box of the same
    ''' set, so checking ref1 while chk1 is checked moves set 1 from active to reference.
    ''' </summary>
    Private Sub ChangedReferenceCheck(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ref1.CheckedChanged, ref2.CheckedChanged, ref3.CheckedChanged, ref4.CheckedChanged
        'CheckBox essenziale in 4
        'CheckBox salvato in un valore
        'Deve poter essere settato se tutti i campi Code User Perc sono valorizzati
        If StatusChecking = True Then Exit Sub
        If sender.checked = True Then
            StatusChecking = True
            If sender.Name = "ref1" And (cmbCode1.SelectedIndex <= 0 Or cmbUser1.SelectedIndex <= 0 Or cmbPerc1.SelectedIndex <= 0) Then
                sender.Checked = False
                StatusChecking = False : Exit Sub
            ElseIf sender.Name = "ref2" And (cmbCode2.SelectedIndex <= 0 Or cmbUser2.SelectedIndex <= 0 Or cmbPerc2.SelectedIndex <= 0) Then
                sender.Checked = False
                StatusChecking = False : Exit Sub
            ElseIf sender.Name = "ref3" And (cmbCode3.SelectedIndex <= 0 Or cmbUser3.SelectedIndex <= 0 Or cmbPerc3.SelectedIndex <= 0) Then
                sender.Checked = False
                StatusChecking = False : Exit Sub
            ElseIf sender.Name = "ref4" And (cmbCode4.SelectedIndex <= 0 Or cmbUser4.SelectedIndex <= 0 Or cmbPerc4.SelectedIndex <= 0) Then
                sender.Checked = False
                StatusChecking = False : Exit Sub
            End If
            If sender.name = "ref1" And chk1.Checked Then
                chk1.Checked = False
            End If
            If sender.name = "ref2" And chk2.Checked Then
                chk2.Checked = False
            End If
            If sender.name = "ref3" And chk3.Checked Then
                chk3.Checked = False
            End If
            If sender.name = "ref4" And chk4.Checked Then
                chk4.Checked = False
            End If
            If ref1.Name <> sender.name Then ref1.Checked = False
            If ref2.Name <> sender.name Then ref2.Checked = False
            If ref3.Name <> sender.name Then ref3.Checked = False
            If ref4.Name <> sender.name Then ref4.Checked = False
            StatusChecking = False
        End If
        ResetInterfacciaLCCSsettings()
        EnableButtonbtApply()
    End Sub

    ''' <summary>
    ''' Toggling the mask rebuilds all combo lists, so the code lists are filtered again.
    ''' </summary>
    Private Sub chkMaskFields_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMaskFields.CheckedChanged
        ReloadCurrentLCCSsettings()
    End Sub

    ''' <summary>
    ''' A date box change only refreshes the picker's visibility and the Apply button; the date
    ''' itself is read when Apply runs.
    ''' </summary>
    Private Sub chkDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDate1.CheckedChanged, chkDate2.CheckedChanged, chkDate3.CheckedChanged, chkDate4.CheckedChanged
        ResetInterfacciaLCCSsettings()
        EnableButtonbtApply()
    End Sub

    ''' <summary>
    ''' Makes the three legend boxes act as radio buttons. If a click leaves none of them checked,
    ''' the box whose Tag is True is checked again under FlagLoadingCS. A box that is unchecked
    ''' while another stays checked is ignored, so only the newly checked box drives the rest. For
    ''' example, clicking the already checked single VELMELIN box unchecks it, and the Tag path
    ''' checks it again without reloading the legend.
    ''' </summary>
    Private Sub chkLegendSetting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStandardSingle.CheckedChanged, chkVelmelinSingle.CheckedChanged, chkVelmelinMultiple.CheckedChanged
        'Mi baso su chkStandardSingle, asc se è checked gli altri due sono unchecked)
        If FlagLoadingCS Then Exit Sub
        If chkStandardSingle.Checked = False And chkVelmelinSingle.Checked = False And chkVelmelinMultiple.Checked = False Then
            'Togliendo un flag di checkLegend, siccome una basemap ne dovrà sempre avere almeno 1, 
            'il verrà messo a true il campo checkBox che non è stato toccat)
            FlagLoadingCS = True

            If chkStandardSingle.Tag = True Then chkStandardSingle.Checked = True
            If chkVelmelinSingle.Tag = True Then chkVelmelinSingle.Checked = True
            If chkVelmelinMultiple.Tag = True Then chkVelmelinMultiple.Checked = True
            FlagLoadingCS = False
            Exit Sub
        ElseIf sender.checked = False Then
            Exit Sub
        End If

        ' From here on, the box changes made by this handler are ignored by its own re-entrant
        ' calls, and the Tags are reset so that only the chosen box ends up marked.
        FlagLoadingCS = True

        'Initialize
        chkStandardSingle.Checked = False
        chkVelmelinSingle.Checked = False
        chkVelmelinMultiple.Checked = False
        chkStandardSingle.Tag = False
        chkVelmelinSingle.Tag = False
        chkVelmelinMultiple.Tag = False

        ' The two VELMELIN legends load and redraw at once. Standard single only updates the boxes
        ' here, and its legend loads on Apply.
        Select Case sender.Name
            Case "chkStandardSingle"
                chkStandardSingle.Checked = True
                chkStandardSingle.Tag = True
            Case "chkVelmelinSingle"
                ' The message appears only when the stored legend type is standard single.
                If BralaRo.VELMELIN.General.VELMELINCurLegendType = BralaRo.VELMELIN.General.VELMELINLegendType.StandardSingle Then MsgBox(My.Resources.ErrorDefaultVelmelinWillBeLoaded)
                chkVelmelinSingle.Checked = True
                ' Loads the chosen VELMELIN legend for the main polygon layer and redraws at once,
                ' without waiting for Apply.
                LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, BralaRo.VELMELIN.General.VELMELINLegendType.VelmelinSingle, "")
                chkVelmelinSingle.Tag = True
                MainForm.ShArcMultiViewerMain.Refresh()
            Case "chkVelmelinMultiple"
                If BralaRo.VELMELIN.General.VELMELINCurLegendType = BralaRo.VELMELIN.General.VELMELINLegendType.StandardSingle Then MsgBox(My.Resources.ErrorDefaultVelmelinWillBeLoaded)
                chkVelmelinMultiple.Checked = True
                LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, BralaRo.VELMELIN.General.VELMELINLegendType.VelmelinMultiple, "")
                chkVelmelinMultiple.Tag = True
                MainForm.ShArcMultiViewerMain.Refresh()
        End Select
        ' EnableButtonbtApply runs only when a box was newly checked; the restore path above exits
        ' without calling it.
        EnableButtonbtApply()
        FlagLoadingCS = False
    End Sub

    ''' <summary>
    ''' Returns True only when at least two sets have a code, user and percentage chosen and a
    ''' checked activate box sits on a complete set. For example, sets 1 and 3 complete with chk3
    ''' checked give sets = 2 and phase3 True, so the result is True. With only set 1 complete, sets
    ''' = 1 and the result is False even though chk1 is checked.
    ''' </summary>
    Private Function IsMultipleEnable() As Boolean
        '1)Se esiste lo stesso checkon presente su 2 sets, deve essere attivo anche il comando multiple
        Dim sets As Integer = 0 : Dim phase1and2OK As Boolean = False : Dim phase3 As Boolean = False
        If cmbCode1.SelectedIndex > 0 And cmbUser1.SelectedIndex > 0 And cmbPerc1.SelectedIndex > 0 Then sets += 1
        If cmbCode2.SelectedIndex > 0 And cmbUser2.SelectedIndex > 0 And cmbPerc2.SelectedIndex > 0 Then sets += 1
        If cmbCode3.SelectedIndex > 0 And cmbUser3.SelectedIndex > 0 And cmbPerc3.SelectedIndex > 0 Then sets += 1
        If cmbCode4.SelectedIndex > 0 And cmbUser4.SelectedIndex > 0 And cmbPerc4.SelectedIndex > 0 Then sets += 1

        If chk1.Checked And cmbCode1.SelectedIndex > 0 And cmbUser1.SelectedIndex > 0 And cmbPerc1.SelectedIndex > 0 Then phase3 = True
        If chk2.Checked And cmbCode2.SelectedIndex > 0 And cmbUser2.SelectedIndex > 0 And cmbPerc2.SelectedIndex > 0 Then phase3 = True
        If chk3.Checked And cmbCode3.SelectedIndex > 0 And cmbUser3.SelectedIndex > 0 And cmbPerc3.SelectedIndex > 0 Then phase3 = True
        If chk4.Checked And cmbCode4.SelectedIndex > 0 And cmbUser4.SelectedIndex > 0 And cmbPerc4.SelectedIndex > 0 Then phase3 = True

        If sets > 1 And phase3 Then IsMultipleEnable = True Else IsMultipleEnable = False
    End Function

End Class
