' Modal dialog that asks whether the topology fix should check for existing centroids and returns
' the choice in Tag. Tag is "FULL" or "SIMPLE" after OK and empty after Cancel or if nothing is
' confirmed. Because the form is hidden rather than disposed, the caller can still read Tag after
' the dialog ends.
Imports System.Windows.Forms

Public Class genFixTopology

    Private Sub genFixTopology_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Me.Handle.ToString)
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub genFixTopology_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Me.Handle.ToString)
        Me.Text = My.Resources.ToolTopologyFix
        butOpen.Text = My.Resources.ButtonOK
        butCancel.Text = My.Resources.ButtonCancel
        radFull.Text = My.Resources.InfoCheckExistsCentroids
        radSimple.Text = My.Resources.InfoNotCheckExistsCentroids
        ' Tag starts empty, so a window closed without pressing either button reads as no choice.
        Me.Tag = String.Empty
    End Sub

    Private Sub butOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOpen.Click
        If radFull.Checked = True Then
            Me.Tag = "FULL"
        Else
            Me.Tag = "SIMPLE"
        End If
        ' Setting DialogResult on a modal form ends ShowDialog, and the caller then reads Tag.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.Tag = String.Empty
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

End Class
