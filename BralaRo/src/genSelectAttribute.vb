''' <summary>
''' Modal picker that hands one chosen list entry back to its caller through Tag. On load, the form
''' registers its window handle as owner through the shared command channel. It takes its title from
''' any text the caller left in Tag, or from the resource string, then empties Tag so Tag can carry
''' the answer. OK or a double-click copies the first selected item's text into Tag and sets
''' CanClose. The closing handler refuses any other close while CanClose is False. On close, the
''' owner registration is cleared and the main viewer is repainted.
''' </summary>
Public Class genSelectAttribute

    Friend CanClose As Boolean
    '================================================================================================
    Private Sub genSelectAttribute_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Me.Handle.ToString)
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub genSelectAttribute_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes forced by the owner, by an application exit or by a system shutdown are never
        ' blocked, whatever CanClose holds.
        If e.CloseReason = CloseReason.FormOwnerClosing Or e.CloseReason = CloseReason.ApplicationExitCall Or _
            e.CloseReason = CloseReason.WindowsShutDown Then Return
        e.Cancel = Not Me.CanClose
    End Sub

    Private Sub genSelectAttribute_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Me.Handle.ToString)

        Me.Icon = BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings.AppIcon

        If Me.Tag <> String.Empty Then
            Me.Text = CType(Me.Tag, String)
        Else
            Me.Text = My.Resources.InfoSelectAttribute
        End If
        Me.btOK.Text = My.Resources.ButtonOK
        Me.btCancel.Text = My.Resources.ButtonCancel
        Me.Tag = "" 'resetto questo oggetto perchè mi serve per altri motivi

        Me.CanClose = False

    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.CanClose = True
        ' Where the button's close ran before this handler (Mono), it is asked again now.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Friend Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        If Me.listAttribute.SelectedItems.Count > 0 Then
            Me.Tag = Me.listAttribute.SelectedItems(0).ToString
            Me.CanClose = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            ' With nothing selected, OK only beeps and the form stays open, because CanClose is
            ' still False.
            QUARELIO.AudioUtilities.Beep()
        End If
    End Sub

    Private Sub listAttribute_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles listAttribute.MouseDoubleClick
        If Me.listAttribute.SelectedItems.Count > 0 Then
            Me.Tag = Me.listAttribute.SelectedItems(0).ToString
            Me.CanClose = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
