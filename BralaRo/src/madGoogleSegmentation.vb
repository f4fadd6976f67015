''' <summary>
''' Dialog that collects pre- and post-processing parameters for a segmentation run, stores them
''' through LoadSetting/SaveSetting and, on OK, packs them into a space-separated string in Tag that
''' ends with a topology keyword. Loading registers the form's window handle with ShArcMF through a
''' set-owner command, and closing sends the matching reset command before refreshing the main
''' viewer, so the two commands bracket the dialog's lifetime.
''' </summary>
Public Class madGoogleSegmentation

    Private Sub madGoogleSegmentatio_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
        Handles Me.FormClosed

        ' Sends the same handle that Load registered, undoing the owner set there.
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CInt(Me.Handle))
        MainForm.ShArcMultiViewerMain.Refresh()

    End Sub

    Private Sub madGoogleSegmentation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CInt(Me.Handle))

        Me.Text = My.Resources.ToolMadCatSegmentGoogle

        Me.grPre.Text = My.Resources.GoogleSegPre
        Me.lblSmooth.Text = My.Resources.GoogleSegSmooth
        Me.lblSmoothHelp.Text = My.Resources.GoogleSegSmoothHelp
        Me.lblStd.Text = My.Resources.GoogleSegStd
        Me.lblStdHelp.Text = My.Resources.GoogleSegStdHelp
        Me.lblMinPixel.Text = My.Resources.GoogleSegMinPixel
        Me.lblMinPixelHelp.Text = My.Resources.GoogleSegMinPixelHelp

        Me.grPost.Text = My.Resources.GoogleSegPost
        Me.lblBorder.Text = My.Resources.GoogleSegBorder
        Me.lblBorderHelp.Text = My.Resources.GoogleSegBorderHelp
        Me.lblMinPolArea.Text = My.Resources.GoogleSegMinPolArea
        Me.lblMinPolAreaHelp.Text = My.Resources.GoogleSegMinPolAreaHelp
        Me.lblTopo.Text = My.Resources.GoogleSegTopo
        Me.cmbTopo.Items.Clear()
        Me.cmbTopo.Items.Add(My.Resources.GoogleSegUnder)
        Me.cmbTopo.Items.Add(My.Resources.GoogleSegOver)
        Me.cmbTopo.Items.Add(My.Resources.GoogleSegIntersect)

        ' Defaults here match those in btReset_Click; the "Smtd" key is also used by
        ' btApply_Click, so both must change together.
        Me.txtSmooth.Text = LoadSetting("Interface", "GoogleSegmentationSmooth", "0.0")
        Me.txtStd.Text = LoadSetting("Interface", "GoogleSegmentationSmtd", "300")
        Me.txtMinPixel.Text = LoadSetting("Interface", "GoogleSegmentationMinPixel", "0.0")
        Me.txtBorder.Text = LoadSetting("Interface", "GoogleSegmentationBorder", "1.0")
        Me.txtPolArea.Text = LoadSetting("Interface", "GoogleSegmentationPolArea", "10.0")
        ' Stores the combo's display text rather than an index, so the saved value only maps to a
        ' keyword when it equals one of the three resource strings.
        Me.cmbTopo.Text = LoadSetting("Interface", "GoogleSegmentationType", My.Resources.GoogleSegUnder)

        Me.btReset.Text = My.Resources.ButtonResetAll
        Me.btApply.Text = My.Resources.ButtonOK
        Me.btCancel.Text = My.Resources.ButtonCancel

        ' Tag stays empty unless Apply finishes with a recognized topology.
        Me.Tag = String.Empty

    End Sub


    Private Sub btApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btApply.Click

        ' Set before the topology check, so OK is reported even when Tag is later cleared.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        SaveSetting("Interface", "GoogleSegmentationSmooth", Me.txtSmooth.Text)
        SaveSetting("Interface", "GoogleSegmentationSmtd", Me.txtStd.Text)
        SaveSetting("Interface", "GoogleSegmentationMinPixel", Me.txtMinPixel.Text)
        SaveSetting("Interface", "GoogleSegmentationBorder", Me.txtBorder.Text)
        SaveSetting("Interface", "GoogleSegmentationPolArea", Me.txtPolArea.Text)
        SaveSetting("Interface", "GoogleSegmentationType", Me.cmbTopo.Text)

        ' Commas become dots so decimals use one separator, e.g. "0,5" gives "0.5"; with defaults
        ' Tag reads "0.0 300 0.0 1.0 10.0".
        Me.Tag = Me.txtSmooth.Text.Replace(",", ".") & " " & Me.txtStd.Text.Replace(",", ".") & " " & _
            Me.txtMinPixel.Text.Replace(",", ".") & " " & Me.txtBorder.Text.Replace(",", ".") & " " & Me.txtPolArea.Text.Replace(",", ".")

        Select Case Me.cmbTopo.Text

            Case My.Resources.GoogleSegUnder
                Me.Tag &= " POLYUNDER"

            Case My.Resources.GoogleSegOver
                Me.Tag &= " POLYOVER"

            Case My.Resources.GoogleSegIntersect
                Me.Tag &= " POLYINTERSECT"

            ' Unmatched combo text discards the whole parameter string and beeps.
            Case Else
                Me.Tag = String.Empty
                QUARELIO.AudioUtilities.Beep()

        End Select


        ' Hides instead of closing, so the instance and its Tag remain readable; FormClosed is not
        ' raised here.
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Only the controls change; nothing is saved until Apply.
    ''' </summary>
    Private Sub btReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReset.Click

        Me.txtSmooth.Text = "0.0"
        Me.txtStd.Text = "300"

        Me.txtMinPixel.Text = "0.0"

        Me.txtBorder.Text = "1.0"
        Me.txtPolArea.Text = "10.0"
        Me.cmbTopo.Text = My.Resources.GoogleSegUnder

    End Sub

End Class
