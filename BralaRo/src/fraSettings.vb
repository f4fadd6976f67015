''' <summary>
''' A settings dialog that sends a window-owner command carrying its handle when it loads and a
''' matching reset command when it closes, then refreshes the main viewer. On load it applies
''' localized captions and restores the saved land-use/land-cover choice. OK is enabled only while
''' no visible time combo shows the "none" entry.
''' </summary>
Public Class fraSettings

    Private Sub fraSettings_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Sends the same handle text that the load handler sent, so the reset pairs with the
        ' earlier set command.
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Me.Handle.ToString)
        Call MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub fraSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Me.Handle.ToString)
        Icon = BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings.AppIcon
        Tag = String.Empty
        btOK.Enabled = True
        btCancel.Text = My.Resources.ButtonCancel
        btOK.Text = My.Resources.ButtonOK
        radioLandCover.Text = My.Resources.ToolFraLandCoverSetting
        radioLandUse.Text = My.Resources.ToolFraLandUseSetting
        lblTime1.Text = My.Resources.ToolFraTime1
        lblTime2.Text = My.Resources.ToolFraTime2
        ' The setting defaults to "LandCover", so any stored value other than "LandUse" selects
        ' land cover.
        If LoadSetting("Interface", "FRAlegend", "LandCover") = "LandUse" Then
            radioLandUse.Checked = True
        Else
            radioLandCover.Checked = True
        End If
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Call Me.Hide()
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' The caller can read OK from DialogResult, which the cancel handler never sets.
        DialogResult = Windows.Forms.DialogResult.OK
        Call Me.Hide()
    End Sub

    Private Sub combos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTime1.SelectedIndexChanged, cmbTime2.SelectedIndexChanged
        ' Hidden combos are ignored, so with both hidden OK stays enabled.
        If (cmbTime1.Visible And cmbTime1.Text = My.Resources.InfoNone) Or
            (cmbTime2.Visible And cmbTime2.Text = My.Resources.InfoNone) Then btOK.Enabled = False Else btOK.Enabled = True
    End Sub

End Class
