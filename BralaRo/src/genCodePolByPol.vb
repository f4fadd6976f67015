' Runs a dialog where the user picks a target polygon theme and a source theme, then chooses three
' fields from the source theme's polygon attributes for the CODE, USERLABEL and PERC roles. Load
' fills both theme lists and picks a first pair of different themes. ResetFields then rebuilds
' FieldsCollection and the three field combos from the attribute names returned by TNLrequest.
' Each field combo keeps its last accepted value in Tag, and its TextChanged handler falls back to
' it. Every change ends in ResetButtons, which decides whether Apply is enabled.
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS

Partial Public Class genCodePolByPol

	''' <summary>
	''' Holds the known field names of the current source theme, keyed by the name itself, and is
	''' replaced on every ResetFields; the TextChanged handlers use it to reject text that is not a
	''' real field.
	''' </summary>
	Public FieldsCollection As Collection = New Collection

	Private Sub genCodePolByPol_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Releases the owner that Load registered, passing the same window handle as text.
		MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Handle.ToString)
		MainForm.ShArcMultiViewerMain.Refresh()
	End Sub

	Private Sub genCodePolByPol_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Me.Handle.ToString)

		Me.Icon = Settings.AppIcon

		Me.Text = My.Resources.ToolCodePolsByPols
		Me.lblTargetTheme.Text = My.Resources.InfoTargetTheme
		Me.lblSourceTheme.Text = My.Resources.InfoCodedTheme

		Me.lblFields.Text = My.Resources.InfoVelmelinFields
		Me.lblCODE.Text = My.Resources.InfoVelmelinFieldCODE
		Me.lblUSERLABEL.Text = My.Resources.InfoVelmelinFieldUSERLABEL
		Me.lblPERC.Text = My.Resources.InfoVelmelinFieldPERC
		Me.cmbCODE.Enabled = True
		Me.cmbUSERLABEL.Enabled = True
		Me.cmbPERC.Enabled = True
		Me.chkMaskFields.Text = My.Resources.InfoVelmelinMaskFields

		' The setting is read twice with the same default: once for the visible label and once,
		' trimmed, into Tag so the bare value can be read back without parsing the label.
		Me.lblDot2SegSingle.Text = My.Resources.MenuToolsDot2SegMinSingle & " ( " & Trim(MainInterface.LoadSetting("Interface", "Dot2SegSingle", "80")) & " )"
		Me.lblDot2SegSingle.Tag = CStr(Trim(MainInterface.LoadSetting("Interface", "Dot2SegSingle", "80")))
		Me.lblDot2SegMixed.Text = My.Resources.MenuToolsDot2SegMinMixed & " ( " & Trim(MainInterface.LoadSetting("Interface", "Dot2SegMixed", "15")) & " )"
		Me.lblDot2SegMixed.Tag = CStr(Trim(MainInterface.LoadSetting("Interface", "Dot2SegMixed", "15")))

		Me.butOpen.Text = My.Resources.ButtonApply
		Me.butCancel.Text = My.Resources.ButtonClose

		Me.cmbTargetTheme.Items.Clear()
		Me.cmbSourceTheme.Items.Clear()

		Dim th As BralaRo.ThemesPRO.Theme
		Dim nt = Settings.GeneralThemes.CountThemes(True, True, True, True)
		For i = 1 To nt
			th = Settings.GeneralThemes.Item(i)
			' The target list takes only TargetAreaTheme themes with at least one polygon; the
			' source test below also accepts PhotoInterpretationTheme, so a target theme can
			' appear in both lists.
			If th.ThemeType = BralaRo.GeoVISpro.ThemeType.TargetAreaTheme And (BralaRo.GeoVIS.Theme.ThemeNumPolygons(BralaRo.GeoVIS.DichiarazioniGeoVIS.ThemeType.Other, th.InternalName, False) > 0) Then
				Me.cmbTargetTheme.Items.Add(th.InternalName)
			End If
			If (th.ThemeType = BralaRo.GeoVISpro.ThemeType.TargetAreaTheme Or th.ThemeType = BralaRo.GeoVISpro.ThemeType.PhotoInterpretationTheme) And (BralaRo.GeoVIS.Theme.ThemeNumPolygons(BralaRo.GeoVIS.DichiarazioniGeoVIS.ThemeType.Other, th.InternalName, False) > 0) Then
				Me.cmbSourceTheme.Items.Add(th.InternalName)
			End If
		Next i

		If Me.cmbTargetTheme.Items.Count > 0 Then
			Me.cmbTargetTheme.Text = Me.cmbTargetTheme.Items.Item(0)
		End If

		' Picks the first source theme whose name differs from the selected target and fills the
		' field combos for it; if every source equals the target, no source is chosen and
		' ResetButtons leaves Apply disabled.
		For i = 0 To Me.cmbSourceTheme.Items.Count - 1
			If Me.cmbSourceTheme.Items.Item(i) <> Me.cmbTargetTheme.Text Then
				Me.cmbSourceTheme.Text = Me.cmbSourceTheme.Items.Item(i)
				Me.ResetFields()
				Exit For
			End If
		Next i

		Me.ResetButtons()
	End Sub

	Private Sub cmbSourceTheme_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSourceTheme.SelectedIndexChanged
		Me.ResetFields()
	End Sub

	Private Sub cmbCODE_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCODE.SelectedIndexChanged
        Dim ufkey As String
        ' A field already used as user label or percentage is refused with a beep, and Tag is
        ' cleared too, so the TextChanged fallback yields an empty value instead of the rejected
        ' one.
        If (Me.cmbCODE.SelectedItem = Me.cmbUSERLABEL.Text Or Me.cmbCODE.SelectedItem = Me.cmbPERC.Text) Then
            QUARELIO.AudioUtilities.Beep()
            Me.cmbCODE.SelectedItem = Nothing
            Me.cmbCODE.Tag = Nothing
            Me.ResetButtons()
        Else
            Me.cmbCODE.Tag = Me.cmbCODE.Text

            ' The last four characters are swapped for a suffix to guess the companion fields,
            ' e.g. "SOILcode" gives "SOILuslb", then "SOILuser", then plain "UserLabel", and
            ' "SOILperc" for the percentage; with a 4-character name such as "code" the prefix is
            ' empty and the guess is just "uslb".
            If Me.cmbCODE.SelectedItem <> String.Empty AndAlso Me.cmbCODE.SelectedItem.Length >= 4 Then

                ufkey = Me.cmbCODE.SelectedItem.Substring(0, Me.cmbCODE.SelectedItem.Length - 4) & "uslb"
                If Me.FieldsCollection.Contains(ufkey) Then
                    Me.cmbUSERLABEL.Text = ufkey
                Else
                    ufkey = Me.cmbCODE.SelectedItem.Substring(0, Me.cmbCODE.SelectedItem.Length - 4) & "user"
                    If Me.FieldsCollection.Contains(ufkey) Then
                        Me.cmbUSERLABEL.Text = ufkey
                    Else
                        ufkey = "UserLabel"
                        If Me.FieldsCollection.Contains(ufkey) Then
                            Me.cmbUSERLABEL.Text = ufkey
                        End If
                    End If
                End If

                ufkey = Me.cmbCODE.SelectedItem.Substring(0, Me.cmbCODE.SelectedItem.Length - 4) & "perc"
                If Me.FieldsCollection.Contains(ufkey) Then
                    Me.cmbPERC.Text = ufkey
                End If

            End If

            Me.ResetButtons()
        End If
    End Sub

	Private Sub cmbCODE_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCODE.TextChanged
		' Typed text that is not a known field name reverts to Tag, the last value accepted by
		' SelectedIndexChanged.
		If Not Me.FieldsCollection.Contains(Me.cmbCODE.Text) Then
			Me.cmbCODE.Text = Me.cmbCODE.Tag
		End If
	End Sub

	Private Sub cmbUSERLABEL_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUSERLABEL.SelectedIndexChanged
		' Same uniqueness rule as CODE; here Tag is set after any clearing, so it records the
		' empty selection.
		If (Me.cmbUSERLABEL.SelectedItem = Me.cmbCODE.Text Or Me.cmbUSERLABEL.SelectedItem = Me.cmbPERC.Text) Then
			QUARELIO.AudioUtilities.Beep()
			Me.cmbUSERLABEL.SelectedItem = Nothing
		End If
		Me.cmbUSERLABEL.Tag = Me.cmbUSERLABEL.Text
		Me.ResetButtons()
	End Sub

	Private Sub cmbUSERLABEL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUSERLABEL.TextChanged
		If Not Me.FieldsCollection.Contains(Me.cmbUSERLABEL.Text) Then
			Me.cmbUSERLABEL.Text = Me.cmbUSERLABEL.Tag
		End If
	End Sub

	Private Sub cmbPERC_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPERC.SelectedIndexChanged
		' Same uniqueness rule as for the other two roles.
		If (Me.cmbPERC.SelectedItem = Me.cmbCODE.Text Or Me.cmbPERC.SelectedItem = Me.cmbUSERLABEL.Text) Then
			QUARELIO.AudioUtilities.Beep()
			Me.cmbPERC.SelectedItem = Nothing
		End If
		Me.cmbPERC.Tag = Me.cmbPERC.Text
		Me.ResetButtons()
	End Sub

	Private Sub cmbPERC_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPERC.TextChanged
		If Not Me.FieldsCollection.Contains(Me.cmbPERC.Text) Then
			Me.cmbPERC.Text = Me.cmbPERC.Tag
		End If
	End Sub

	''' <summary>
	''' Masking changes which names the CODE list offers, so the lists are rebuilt and all three
	''' selections are lost.
	''' </summary>
	Private Sub chkMaskFields_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMaskFields.CheckedChanged
		Me.ResetFields()
	End Sub

	Private Sub ResetFields()
		Me.FieldsCollection = New Collection
		' The empty key lets a cleared combo pass the TextChanged membership checks.
		Me.FieldsCollection.Add(String.Empty, String.Empty)

		Me.cmbCODE.Items.Clear()
		Me.cmbCODE.Text = String.Empty
		Me.cmbUSERLABEL.Items.Clear()
		Me.cmbUSERLABEL.Text = String.Empty
		Me.cmbPERC.Items.Clear()
		Me.cmbPERC.Text = String.Empty

		If Trim(Me.cmbSourceTheme.Text) <> String.Empty Then
			' The attribute names come back as one comma-separated string, which is split into
			' single field names.
			Dim fields As String() = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & Me.cmbSourceTheme.Text & "| POLYGON"), ",")
			For Each f As String In fields
                ' With masking on, names ending in "uslb", "user" or "perc", or equal to
                ' "userlabel" (all compared in lower case), are kept out of the CODE list only;
                ' the other two combos and FieldsCollection still get every name. A name returned
                ' twice makes the keyed Add raise an error.
                If (Not Me.chkMaskFields.Checked) Or ((LCase(Strings.Right(f, 4)) <> "uslb" And LCase(Strings.Right(f, 4)) <> "user" And LCase(f) <> "userlabel" And LCase(Strings.Right(f, 4)) <> "perc")) Then
                    Me.cmbCODE.Items.Add(f)
                End If
                Me.cmbUSERLABEL.Items.Add(f)
                Me.cmbPERC.Items.Add(f)
                Me.FieldsCollection.Add(f, f)
            Next
		End If

		Me.ResetButtons()
	End Sub

	Private Sub ResetButtons()
		' Apply needs both themes set and different, and a CODE field chosen; the user label and
		' percentage fields are optional.
		If Trim(Me.cmbTargetTheme.Text) <> String.Empty And Trim(Me.cmbSourceTheme.Text) <> String.Empty _
			And Trim(Me.cmbTargetTheme.Text) <> Trim(Me.cmbSourceTheme.Text) _
            And Trim(Me.cmbCODE.Text) <> String.Empty Then
			Me.butOpen.Enabled = True
		Else
			Me.butOpen.Enabled = False
		End If
	End Sub

End Class
