' Lets the user pick a legend and assign attribute fields to the code, user label, percentage or
' modifiers, and diameter roles, and can propose new attribute names derived from the chosen code
' field. FillFieldsCollection builds FieldsCollection and FieldsList from a comma-separated
' attribute list, and FillFieldsComboBoxes loads the four combos from that collection. The
' TextChanged handlers read FieldsCollection, so it must be filled before any combo text changes.
' Each combo's Tag holds its last accepted value, and typed text that is not a known field reverts
' to it. FlagSuspend lets code set combo text without the handlers reacting, and ResetButtons
' keeps the Open button tied to the current choices.
Option Compare Text

''' <summary>
''' Dialog for choosing a legend and mapping attribute fields to the code, user label, percentage or
''' modifiers, and diameter roles. lblPERC.Tag picks the scheme: "VELMELIN2" uses percentage and
''' diameter, "VELMELIN3" uses modifiers and no diameter. Option Compare Text makes every string
''' comparison here case-insensitive, including the Select Case on the tag.
''' </summary>
Public Class velmelinOpenLegend
    ''' <summary>
    ''' Field names keyed by themselves, starting with an empty entry under an empty key, so
    ''' Contains("") is true and a combo cleared to empty text is accepted by the TextChanged
    ''' handlers.
    ''' </summary>
    Public FieldsCollection As Collection
    ''' <summary>
    ''' While True, every SelectedIndexChanged and TextChanged handler and ResetButtons return at
    ''' once, so code can set combo text without running duplicate checks or reverts.
    ''' </summary>
    Friend FlagSuspend As Boolean = False
    ''' <summary>
    ''' Same entries as FieldsCollection in insertion order, handed to the LCCSsettings Find*
    ''' lookups; it has one slot more than the collection, and that last slot stays Nothing.
    ''' </summary>
    Private FieldsList() As String

    Private OpenFileDialog As New OpenFileDialog
    ''' <summary>
    ''' Fills labels and button captions from resources and enables all four field combos.
    ''' </summary>
    Private Sub velmelinOpenLegend_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Resources.InfoVelmelinSetting
        lblFile.Text = My.Resources.InfoVelmelinFileLegend
        lblLegend.Text = My.Resources.InfoVelmelinLegendName
        lblFields.Text = My.Resources.InfoVelmelinFields
        lblCODE.Text = My.Resources.InfoVelmelinFieldCODE
        lblUSERLABEL.Text = My.Resources.InfoVelmelinFieldUSERLABEL
        ' The caller must set lblPERC.Tag to "VELMELIN2" or "VELMELIN3" before showing the form; any other
        ' value leaves the designer text on the label.
        Select Case lblPERC.Tag
            Case "VELMELIN2"
                lblPERC.Text = My.Resources.InfoVelmelinFieldPERC
            Case "VELMELIN3"
                lblPERC.Text = My.Resources.InfoVelmelinFieldMODS
        End Select
        ' The diameter label is marked optional because ResetButtons never looks at cmbDIAM.
        lblDIAM.Text = My.Resources.InfoVelmelinFieldDIAM & " (" & My.Resources.InfoOptional & ")"
        cmbCODE.Enabled = True
        cmbUSERLABEL.Enabled = True
        cmbPERC.Enabled = True
        cmbDIAM.Enabled = True
        chkMaskFields.Text = My.Resources.InfoVelmelinMaskFields
        btCreate.Text = My.Resources.InfoVelmelinCreateAttributes

        butOpen.Text = My.Resources.ButtonOpen
        butCancel.Text = My.Resources.ButtonClose

        ' With a single legend listed it is preselected, which raises SelectedIndexChanged and so
        ' runs ResetButtons.
        If lstLegends.Items.Count = 1 Then lstLegends.Items.Item(0).Selected = True

    End Sub

    ''' <summary>
    ''' Open is enabled only when a legend is selected and the code, user label and percentage
    ''' combos each have a selected item; an unset SelectedItem (Nothing) compares equal to "" here,
    ''' so it counts as missing.
    ''' </summary>
    Public Sub ResetButtons()
        If FlagSuspend Then Exit Sub
        If (lstLegends.SelectedItems.Count > 0) And _
                (cmbCODE.SelectedItem <> "") And _
                (cmbUSERLABEL.SelectedItem <> "") And _
                (cmbPERC.SelectedItem <> "") Then
            butOpen.Enabled = True
        Else
            butOpen.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Double-clicking a legend acts as Open, but only when ResetButtons has enabled the Open
    ''' button; setting DialogResult to OK before hiding ends ShowDialog with OK.
    ''' </summary>
    Private Sub lstLegends_DoubleClick(sender As Object, e As System.EventArgs) Handles lstLegends.DoubleClick
        Call ResetButtons()
        If butOpen.Enabled Then
            Me.DialogResult = DialogResult.OK
            Me.Hide()
        End If
    End Sub

    Private Sub lstLegends_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lstLegends.SelectedIndexChanged
        If FlagSuspend Then Exit Sub
        Call ResetButtons()
    End Sub

    ''' <summary>
    ''' Hiding instead of closing keeps the form instance and its selections for the caller to read.
    ''' </summary>
    Private Sub butOpen_Click(sender As System.Object, e As System.EventArgs) Handles butOpen.Click
        Me.Hide()
    End Sub

    Private Sub butCancel_Click(sender As System.Object, e As System.EventArgs) Handles butCancel.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Rejects a field already shown in another role's combo with a beep and clears both selection
    ''' and Tag; with Option Compare Text, "CODE" against "code" counts as a clash. An accepted
    ''' field becomes the Tag, enables btCreate, and seeds the other three combos with LCCSsettings
    ''' guesses.
    ''' </summary>
    Private Sub cmbCODE_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbCODE.SelectedIndexChanged
        Dim LCCSsettings As New BralaRo.LCCSsettings
        Dim aux As String
        If FlagSuspend Then Exit Sub
        If (cmbCODE.SelectedItem = cmbUSERLABEL.Text) Or _
            (cmbCODE.SelectedItem = cmbPERC.Text) Or _
            (cmbCODE.SelectedItem = cmbDIAM.Text) Then
            System.Console.Beep(440, 80)
            cmbCODE.SelectedItem = Nothing
            cmbCODE.Tag = Nothing
            Exit Sub
        End If

        cmbCODE.Tag = cmbCODE.SelectedItem
        btCreate.Enabled = (cmbCODE.SelectedItem <> String.Empty)

        ' Suspension keeps the three assignments below from firing the other combos' duplicate
        ' checks and TextChanged reverts, and makes ResetButtons return, which is why it is called
        ' again after the flag is cleared.
        FlagSuspend = True
        If cmbCODE.SelectedItem <> String.Empty Then
            aux = LCCSsettings.FindUserlabelAttribute(cmbCODE.SelectedItem, FieldsList)
            cmbUSERLABEL.Text = aux
            ' The role shown in cmbPERC follows the scheme: the modifiers lookup for VELMELIN3,
            ' the percentage lookup for VELMELIN2.
            Select Case lblPERC.Tag
                Case "VELMELIN3"
                    aux = LCCSsettings.FindModsAttribute(cmbCODE.SelectedItem, FieldsList)
                    cmbPERC.Text = aux
                Case "VELMELIN2"
                    aux = LCCSsettings.FindPercAttribute(cmbCODE.SelectedItem, FieldsList)
                    cmbPERC.Text = aux
            End Select

            aux = LCCSsettings.FindDiamAttribute(cmbCODE.SelectedItem, FieldsList)
            cmbDIAM.Text = aux
        End If
        FlagSuspend = False

        Call ResetButtons()
    End Sub

    ''' <summary>
    ''' Same duplicate rule as the code combo, but the Tag is written after a rejection, so it
    ''' becomes Nothing, and no other combo is filled in.
    ''' </summary>
    Private Sub cmbUSERLABEL_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbUSERLABEL.SelectedIndexChanged
        If FlagSuspend Then Exit Sub
        If (cmbUSERLABEL.SelectedItem = cmbCODE.Text) Or _
            (cmbUSERLABEL.SelectedItem = cmbPERC.Text) Or _
             (cmbUSERLABEL.SelectedItem = cmbDIAM.Text) Then
            System.Console.Beep(440, 80)
            cmbUSERLABEL.SelectedItem = Nothing
        End If
        cmbUSERLABEL.Tag = cmbUSERLABEL.SelectedItem

        Call ResetButtons()
    End Sub

    ''' <summary>
    ''' Same duplicate rule applied to the percentage or modifiers role.
    ''' </summary>
    Private Sub cmbPERC_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbPERC.SelectedIndexChanged
        If FlagSuspend Then Exit Sub
        If (cmbPERC.SelectedItem = cmbCODE.Text) Or _
            (cmbPERC.SelectedItem = cmbUSERLABEL.Text) Or _
            (cmbPERC.SelectedItem = cmbDIAM.Text) Then
            System.Console.Beep(440, 80)
            cmbPERC.SelectedItem = Nothing
        End If
        cmbPERC.Tag = cmbPERC.SelectedItem

        Call ResetButtons()
    End Sub

    ''' <summary>
    ''' Same duplicate rule applied to the optional diameter role.
    ''' </summary>
    Private Sub cmbDIAM_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbDIAM.SelectedIndexChanged
        If FlagSuspend Then Exit Sub
        If (cmbDIAM.SelectedItem = cmbCODE.Text) Or _
            (cmbDIAM.SelectedItem = cmbUSERLABEL.Text) Or _
         (cmbDIAM.SelectedItem = cmbPERC.Text) Then
            System.Console.Beep(440, 80)
            cmbDIAM.SelectedItem = Nothing
        End If
        cmbDIAM.Tag = cmbDIAM.SelectedItem

        Call ResetButtons()
    End Sub

    ''' <summary>
    ''' Text that is not an exact field name reverts to the Tag, the last accepted selection, so
    ''' typing a partial name such as "co" is undone at once; clearing the text is allowed because
    ''' the empty key exists.
    ''' </summary>
    Private Sub cmbCODE_TextChanged(sender As Object, e As System.EventArgs) Handles cmbCODE.TextChanged
        If FlagSuspend Then Exit Sub
        If Not FieldsCollection.Contains(cmbCODE.Text) Then cmbCODE.Text = cmbCODE.Tag
    End Sub

    ''' <summary>
    ''' A Tag of "$$NEW$$", set by btCreate, accepts the next text once, a proposed name that is not
    ''' in FieldsCollection, and that name then becomes the revert target; otherwise unknown text
    ''' reverts as for the code combo.
    ''' </summary>
    Private Sub cmbUSERLABEL_TextChanged(sender As Object, e As System.EventArgs) Handles cmbUSERLABEL.TextChanged
        If FlagSuspend Then Exit Sub
        If cmbUSERLABEL.Tag = "$$NEW$$" Then
            cmbUSERLABEL.Tag = cmbUSERLABEL.Text
        ElseIf Not FieldsCollection.Contains(cmbUSERLABEL.Text) Then
            cmbUSERLABEL.Text = cmbUSERLABEL.Tag
        End If
    End Sub

    Private Sub cmbPERC_TextChanged(sender As Object, e As System.EventArgs) Handles cmbPERC.TextChanged
        If FlagSuspend Then Exit Sub
        If cmbPERC.Tag = "$$NEW$$" Then
            cmbPERC.Tag = cmbPERC.Text
        ElseIf Not FieldsCollection.Contains(cmbPERC.Text) Then
            cmbPERC.Text = cmbPERC.Tag
        End If
    End Sub

    Private Sub cmbDIAM_TextChanged(sender As Object, e As System.EventArgs) Handles cmbDIAM.TextChanged
        If FlagSuspend Then Exit Sub
        If cmbDIAM.Tag = "$$NEW$$" Then
            cmbDIAM.Tag = cmbDIAM.Text
        ElseIf Not FieldsCollection.Contains(cmbDIAM.Text) Then
            cmbDIAM.Text = cmbDIAM.Tag
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds all four lists so the mask is applied to or lifted from the code list.
    ''' </summary>
    Private Sub chkMaskFields_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkMaskFields.CheckedChanged
        Call FillFieldsComboBoxes()
    End Sub

    ''' <summary>
    ''' Splits the list on commas, trims each entry, skips empty ones and warns on repeats, noting
    ''' whether any field looks like each role. For each role with no look-alike, a default name
    ''' built from RootFields is added. Example with RootFields "lc_": if no field looks like a user
    ''' label, "lc_uslb" is added; for VELMELIN2 "lc_perc" and "lc_diam" may follow, for VELMELIN3
    ''' "lc_mods".
    ''' </summary>
    Public Sub FillFieldsCollection(ByVal SharcListAttributes As String, ByVal RootFields As String)
        Dim Tfield As String
        Dim Field As String
        Dim HasCode As Boolean
        Dim HasUserlabel As Boolean
        Dim HasPerc As Boolean
        Dim HasDiam As Boolean
        Dim LCCSsettings As New BralaRo.LCCSsettings

        Dim FieldsArray() As String
        FieldsArray = Split(SharcListAttributes, ",", , CompareMethod.Text)
        FieldsCollection = New Microsoft.VisualBasic.Collection
        FieldsCollection.Add(String.Empty, String.Empty)
        If FieldsArray.Length >= 1 Then
            For Each Tfield In FieldsArray
                Field = Trim(Tfield)
                If Field <> String.Empty Then
                    ' Collection keys are not case-sensitive, so "CODE" and "code" count as a
                    ' repeat; the repeat is only reported and the first spelling kept.
                    If FieldsCollection.Contains(Field) Then
                        MsgBox(My.Resources.InfoDuplicatedAttribute, MsgBoxStyle.Exclamation)
                    Else
                        FieldsCollection.Add(Field, Field)
                        If LCCSsettings.IsCodeLikeAttribute(Field) Then HasCode = True
                        If LCCSsettings.IsUserlabelLikeAttribute(Field) Then HasUserlabel = True
                        If LCCSsettings.IsPercLikeAttribute(Field) Then HasPerc = True
                        If LCCSsettings.IsDiamLikeAttribute(Field) Then HasDiam = True
                    End If
                End If
            Next
        End If

        ' Add missing fields
        If (Not HasCode) And (Not FieldsCollection.Contains(RootFields & "code")) Then FieldsCollection.Add(RootFields & "code", RootFields & "code")
        If (Not HasUserlabel) And (Not FieldsCollection.Contains(RootFields & "uslb")) Then FieldsCollection.Add(RootFields & "uslb", RootFields & "uslb")
        ' The check uses perc-like fields and the root "perc" name for both schemes; only the
        ' added default name differs.
        If (Not HasPerc) And (Not FieldsCollection.Contains(RootFields & "perc")) Then
            Dim selectionSet As Object = lblPERC.Tag
            Select Case selectionSet
                Case "VELMELIN3"
                    FieldsCollection.Add(RootFields & "mods", RootFields & "mods")
                Case "VELMELIN2"
                    FieldsCollection.Add(RootFields & "perc", RootFields & "perc")
            End Select
        End If
        ' A diameter field is proposed only for VELMELIN2.
        If (Not HasDiam) And (Not FieldsCollection.Contains(RootFields & "diam")) _
            And lblPERC.Tag = "VELMELIN2" Then
            FieldsCollection.Add(RootFields & "diam", RootFields & "diam")
        End If

        ' Reorder
        Dim aux As Integer = 0
        ' FieldsList is rebuilt after the defaults are added so the lookups also see them.
        ReDim FieldsList(FieldsCollection.Count)
        For Each Field In FieldsCollection
            FieldsList(aux) = Field
            aux += 1
        Next
    End Sub


    ''' <summary>
    ''' Every non-empty field goes into the user label, percentage and diameter lists; with the mask
    ''' checked, the code list leaves out fields that LCCSsettings finds user-label-like,
    ''' percentage-like or diameter-like. Returns without change before FillFieldsCollection has
    ''' run.
    ''' </summary>
    Public Sub FillFieldsComboBoxes()
        Dim Field As String
        Dim LCCSsettings As New BralaRo.LCCSsettings

        If FieldsCollection Is Nothing Then Exit Sub
        cmbCODE.Items.Clear()
        cmbUSERLABEL.Items.Clear()
        cmbPERC.Items.Clear()
        cmbDIAM.Items.Clear()
        For Each Field In FieldsCollection
            If Field <> String.Empty Then
                If (Not chkMaskFields.Checked) Or _
                        ((Not LCCSsettings.IsUserlabelLikeAttribute(Field)) And _
                            (Not LCCSsettings.IsPercLikeAttribute(Field)) And _
                                (Not LCCSsettings.IsDiamLikeAttribute(Field))) Then
                    Me.cmbCODE.Items.Add(Field)
                End If
                Me.cmbUSERLABEL.Items.Add(Field)
                Me.cmbPERC.Items.Add(Field)
                Me.cmbDIAM.Items.Add(Field)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Proposes names for the role combos that are still empty, derived from the code field. Rules,
    ''' tried in order: a "code" suffix is replaced ("lccscode" gives "lccsUSLB"), a "code" prefix
    ''' is replaced ("code12" gives "USLB12"), a "co_lc_" or "co_lu_" start has its first three
    ''' characters swapped ("co_lc_1" gives "ul_lc_1"), and otherwise the first five characters get
    ''' the suffix ("landcover" gives "landcUSLB").
    ''' </summary>
    Private Sub btCreate_Click(sender As System.Object, e As System.EventArgs) Handles btCreate.Click
        Dim attUSLB As String
        Dim attPERC As String
        Dim attCODE As String
        Dim attDIAM As String

        attCODE = Trim(cmbCODE.Text)
        If attCODE = String.Empty Then
            Beep()
            Exit Sub
        End If

        attUSLB = "USLB"
        If lblPERC.Tag = "VELMELIN3" Then
            attPERC = "MODS"
            attDIAM = String.Empty
        Else
            attPERC = "PERC"
            attDIAM = "DIAM"
        End If

        ' Codes shorter than four characters keep the plain USLB and PERC/DIAM or MODS names,
        ' which also keeps the four-character substrings below in range.
        If attCODE.Length >= 4 Then
            If LCase(attCODE.Substring(attCODE.Length - 4, 4)) = "code" Then
                attUSLB = attCODE.Substring(0, attCODE.Length - 4) & "USLB"
                Select Case lblPERC.Tag
                    Case "VELMELIN3"
                        attPERC = attCODE.Substring(0, attCODE.Length - 4) & "MODS"
                        attDIAM = String.Empty
                    Case "VELMELIN2"
                        attPERC = attCODE.Substring(0, attCODE.Length - 4) & "PERC"
                        attDIAM = attCODE.Substring(0, attCODE.Length - 4) & "DIAM"
                End Select

            ElseIf LCase(attCODE.Substring(0, 4)) = "code" Then
                attUSLB = "USLB" & attCODE.Substring(4, attCODE.Length - 4)
                Select Case lblPERC.Tag
                    Case "VELMELIN3"
                        attPERC = "MODS" & attCODE.Substring(4, attCODE.Length - 4)
                        attDIAM = String.Empty
                    Case "VELMELIN2"
                        attPERC = "PERC" & attCODE.Substring(4, attCODE.Length - 4)
                        attDIAM = "DIAM" & attCODE.Substring(4, attCODE.Length - 4)
                End Select
            ElseIf LCase(Mid(attCODE, 1, 6)) = "co_lc_" Or LCase(Mid(attCODE, 1, 6)) = "co_lu_" Then
                attUSLB = "ul_" & attCODE.Substring(3, attCODE.Length - 3)
                Select Case lblPERC.Tag
                    Case "VELMELIN3"
                        attPERC = "mo_" & attCODE.Substring(3, attCODE.Length - 3)
                        attDIAM = String.Empty
                    Case "VELMELIN2"
                        attPERC = "pe_" & attCODE.Substring(3, attCODE.Length - 3)
                        attDIAM = "di_" & attCODE.Substring(3, attCODE.Length - 3)
                End Select
            Else
                attUSLB = Trim(Mid(attCODE, 1, 5)) & "USLB"
                Select Case lblPERC.Tag
                    Case "VELMELIN3"
                        attPERC = Trim(Mid(attCODE, 1, 5)) & "MODS"
                        attDIAM = String.Empty
                    Case "VELMELIN2"
                        attPERC = Trim(Mid(attCODE, 1, 5)) & "PERC"
                        attDIAM = Trim(Mid(attCODE, 1, 5)) & "DIAM"
                End Select
            End If
        End If

        ' Only empty combos are filled; a proposed name already in the list is just shown, while a
        ' new one is added and marked "$$NEW$$" so its TextChanged handler accepts it instead of
        ' reverting.
        If cmbUSERLABEL.Text = String.Empty Then
            If cmbUSERLABEL.FindStringExact(attUSLB) < 0 Then
                cmbUSERLABEL.Tag = "$$NEW$$"
                cmbUSERLABEL.Items.Add(attUSLB)
            End If
            cmbUSERLABEL.Text = attUSLB
        End If
        If cmbPERC.Text = String.Empty Then
            If cmbPERC.FindStringExact(attPERC) < 0 Then
                cmbPERC.Tag = "$$NEW$$"
                cmbPERC.Items.Add(attPERC)
            End If
            cmbPERC.Text = attPERC
        End If
        If cmbDIAM.Text = String.Empty Then
            ' For VELMELIN3 the diameter name is empty, so nothing is added and the combo stays empty.
            If (cmbDIAM.FindStringExact(attDIAM) < 0) And (attDIAM <> String.Empty) Then
                cmbDIAM.Tag = "$$NEW$$"
                cmbDIAM.Items.Add(attDIAM)
            End If
            cmbDIAM.Text = attDIAM
        End If
        ' The proposed names may complete the required roles, so the Open button is re-evaluated.
        Call ResetButtons()
    End Sub


End Class
