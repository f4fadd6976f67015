' Selects features of the current theme whose value lies between a lower and an upper bound, using
' text boxes for character fields or numeric spinners for numeric ones. ResetInterface chooses
' which pair of inputs is shown, and butSelect.Tag chooses which pair goes into the selection
' command. Load registers the window as owner with the map engine and restores the last bounds
' from settings. Closing saves the bounds again, and FormClosed releases ownership and redraws the
' viewer.
Imports BralaRo.GeoVIS

Public Class madDensitySlicing

    Private Sub madDensitySlicing_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CInt(Me.Handle))
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub madDensitySlicing_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainInterface.SaveSetting("Interface", "DensitySlicingFromChar", Me.txtFrom.Text)
        MainInterface.SaveSetting("Interface", "DensitySlicingToChar", Me.txtTo.Text)
        MainInterface.SaveSetting("Interface", "DensitySlicingFromNum", Me.udFrom.Value)
        MainInterface.SaveSetting("Interface", "DensitySlicingToNum", Me.udTo.Value)
    End Sub

    Private Sub madDensitySlicing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CInt(Me.Handle))
        butSelect.Text = My.Resources.ButtonSelect
        butClose.Text = My.Resources.ButtonClose
        lblFrom.Text = My.Resources.InfoValueLower
        lblTo.Text = My.Resources.InfoValueUpper
        chkTrasparent.Text = My.Resources.ButtonSetTrasparent

        ' Passing False only refreshes the count label, so no message box appears on load.
        ResetSelectedFeatures(False)
        txtFrom.Text = MainInterface.LoadSetting("Interface", "DensitySlicingFromChar", "A")
        udFrom.Value = MainInterface.LoadSetting("Interface", "DensitySlicingFromNum", "-99999999")
        txtTo.Text = MainInterface.LoadSetting("Interface", "DensitySlicingToChar", "Z")
        udTo.Value = MainInterface.LoadSetting("Interface", "DensitySlicingToNum", "99999999")

    End Sub

    Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click
        MainInterface.SaveSetting("Interface", "DensitySlicingFromChar", txtFrom.Text)
        MainInterface.SaveSetting("Interface", "DensitySlicingToChar", txtTo.Text)
        MainInterface.SaveSetting("Interface", "DensitySlicingFromNum", udFrom.Value)
        MainInterface.SaveSetting("Interface", "DensitySlicingToNum", udTo.Value)
        ' Hides instead of closing, so the form stays alive and FormClosing does not run; the
        ' bounds are saved here for that reason.
        Me.Hide()
    End Sub

    Private Sub butSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSelect.Click
        ' Only the first three characters matter. CAT or any other code sends no command, but the
        ' count below is still refreshed.
        Dim Tipo As String = Mid(butSelect.Tag, 1, 3) ' CHR, NUM, CAT, STD
        Select Case Tipo
            Case "CHR"
                ' The form's Tag sits between the command name and the bounds. With bounds "A" and
                ' "Z", the command ends in "A Z".
                MainForm.ShArcMF.TNLexecute("DENSITY_SLICING_SELECTION" & Me.Tag & txtFrom.Text & " " & txtTo.Text)
            Case "NUM", "STD"
                MainForm.ShArcMF.TNLexecute("DENSITY_SLICING_SELECTION" & Me.Tag & udFrom.Value & " " & udTo.Value)
        End Select
        ResetSelectedFeatures(True)
    End Sub

    Private Sub udFrom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udFrom.ValueChanged
        ' Keeps From no greater than To. Raising the minimum above udTo's value pulls that value
        ' up, which fires udTo_ValueChanged in turn.
        udTo.Minimum = udFrom.Value
    End Sub

    Private Sub udTo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udTo.ValueChanged
        udFrom.Maximum = udTo.Value
    End Sub

    Friend Sub ResetSelectedFeatures(ByVal FlagDialog As Boolean)
        Dim NChiave As Long = Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.Current)
        Dim NChiaveSel As Long = Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.Current, , True)
        ' Warns only after an explicit selection that matched nothing.
        If Val(NChiaveSel) = 0 And FlagDialog Then MsgBox(My.Resources.InfoNoSelectedFeatures)
        lblMessage.Text = My.Resources.InfoSelectedFeatures & " " & NChiaveSel & " / " & NChiave
    End Sub

    Public Sub ResetInterface(ByVal Tipo As String)
        Select Case Mid(Tipo, 1, 3) ' CHR, NUM, CAT, STD
            Case "CHR"
                txtFrom.Visible = True
                txtTo.Visible = True
                udFrom.Visible = False
                udTo.Visible = False
            Case "NUM", "STD"
                txtFrom.Visible = False
                txtTo.Visible = False
                udFrom.Visible = True
                ' The characters after the three-letter code give the decimal places, so "NUM2"
                ' shows two decimals.
                udFrom.DecimalPlaces = Mid(Tipo, 4)
                udTo.Visible = True
                udTo.DecimalPlaces = Mid(Tipo, 4)
        End Select
    End Sub

    Private Sub chkTrasparent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTrasparent.CheckedChanged
        If sender.Checked Then
            ' The stored setting is a percentage, so the default 70 gives an opacity of 0.7.
            Me.Opacity = Int(MainInterface.LoadSetting("Interface", "WindowsAlpha", "70")) / 100
        Else
            Me.Opacity = 1
        End If
    End Sub

End Class
