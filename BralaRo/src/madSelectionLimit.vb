' Shows a dialog where the user types an exclusion expression for rubber-band selection, or picks
' one from the attribute list or the coded and uncoded buttons. Apply sends the expression as a
' SELECTION_RUBBER_EXCLUDE command and saves it. Do Not Apply sends the same command with no
' expression. Load registers the window handle as owner with a GOOGLE_SET_OWNER command, and
' FormClosed sends the matching reset. The caller can read DialogResult, or Tag, which is "cancel"
' after a user close.
Imports BralaRo.GeoVIS

Public Class madSelectionLimit

    Friend CanClose As Boolean

    Private Sub madSelectionLimit_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Passes the same handle string that Load registered, undoing that registration, then
        ' redraws the main multi-viewer.
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Me.Handle.ToString)
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub madSelectionLimit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only user closes mark "cancel". Apply and the other button set CanClose and end the
        ' dialog, so Tag stays "" also where ending it raises this event.
        If e.CloseReason = CloseReason.UserClosing And Not CanClose Then
            Me.Tag = "cancel"
        End If
    End Sub

    Private Sub madSelectionLimit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Me.Handle.ToString)
        Icon = DichiarazioniGeoVIS.Settings.AppIcon
        Text = My.Resources.Resources.InfoBoundSelection
        lblSelectionString.Text = My.Resources.Resources.ToolBoundSelectionString
        lblExamples.Text = My.Resources.Resources.ToolBoundExamples
        chkShowWin.Text = My.Resources.Resources.ToolBoundShowWin
        BTselCoded.Text = My.Resources.Resources.ToolBoundSelectCoded
        BTselNoCoded.Text = My.Resources.Resources.ToolBoundSelectUnCoded

        Me.chkShowWin.Checked = True
        ' Restores the last expression saved by Apply, then calls the handler directly so Apply's
        ' enabled state matches the restored text.
        Me.txtSelectionString.Text = LoadSetting("Interface", "SelectionExclude", "")
        If Me.txtSelectionString.Text <> String.Empty Then
            txtSelectionString_TextChanged(Nothing, Nothing)
        End If
        btApply.Text = My.Resources.Resources.ToolBoundApply
        btDoNotApply.Text = My.Resources.Resources.ToolBoundDoNotApply


        ' Reset on every load, so Tag and CanClose describe only the current showing of the
        ' dialog.
        Me.Tag = ""
        CanClose = False

    End Sub

    Private Sub listAttribute_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listAttribute.SelectedIndexChanged
        If Me.listAttribute.SelectedItems.Count > 0 Then
            ' Replaces the whole expression with the attribute name plus a trailing space, so the
            ' user can type the operator and value next.
            txtSelectionString.Text = listAttribute.SelectedItems(0).ToString + " "
        End If
    End Sub


    Private Sub btApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btApply.Click

        ' The expression is appended to the command verbatim and saved for the next Load. CanClose
        ' stops FormClosing from marking Tag "cancel".
        MainForm.ShArcMF.TNLexecute("SELECTION_RUBBER_EXCLUDE " & Me.txtSelectionString.Text)
        SaveSetting("Interface", "SelectionExclude", Me.txtSelectionString.Text)

        CanClose = True
        FlagShowSelectionLimit = True
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btDoNotApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDoNotApply.Click

        ' An empty argument clears the exclusion; the saved setting keeps the previous text.
        MainForm.ShArcMF.TNLexecute("SELECTION_RUBBER_EXCLUDE ")
        CanClose = True

        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub txtSelectionString_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSelectionString.TextChanged

        ' Example: "CODE = |||" splits into three tokens, which enables Apply, while "CODE ="
        ' gives only two. The split is on single spaces, so "a  b" also yields three tokens.
        If Split(Trim(Me.txtSelectionString.Text), " ").Length >= 3 Then
            btApply.Enabled = True
        Else
            btApply.Enabled = False
        End If

    End Sub

    Private Sub chkShowWin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowWin.CheckedChanged
        ' Apply also sets this flag to True, whatever the box shows.
        FlagShowSelectionLimit = chkShowWin.Checked
    End Sub

    Private Sub BTselCoded_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTselCoded.Click
        ' Falls back to the placeholder "<CODE>" when no code name is configured. The result
        ' always has three tokens, so Apply becomes enabled.
        Dim cod As String = Pro.VELMELIN.GetCode(LCCSsettings.LCCSsettingType.Code)

        If Trim(cod) = String.Empty Then
            cod = "<CODE>"
        End If
        Me.txtSelectionString.Text = cod & " = |||"
    End Sub

    Private Sub BTselNoCoded_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTselNoCoded.Click
        ' Same as the coded button, but builds the expression with the != operator.
        Dim cod As String = Pro.VELMELIN.GetCode(LCCSsettings.LCCSsettingType.Code)

        If Trim(cod) = String.Empty Then
            cod = "<CODE>"
        End If
        Me.txtSelectionString.Text = cod & " != |||"
    End Sub
End Class
