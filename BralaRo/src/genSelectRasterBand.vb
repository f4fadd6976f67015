''' <summary>
''' Modal picker that lists the bands of every single- or multi-depth image theme and returns the
''' chosen band through Tag. Load asks the shared command channel for each such theme's raster depth
''' and adds one list item per band, each carrying a band key in its own Tag. Selecting an item
''' copies that key into the form's Tag and enables OK. Deselecting, Cancel or a close not ended
''' with OK empties Tag. The form registers its handle as owner on load; on close it clears that
''' registration and repaints the main viewer.
''' </summary>
Public Class genSelectRasterBand

    Private Sub genSelectRasterBand_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Me.Handle.ToString)
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub genSelectRasterBand_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes driven by DialogResult come with CloseReason.None (under Mono an OK close comes as
        ' a user close) and keep the selection in Tag. Any other close clears Tag, so the caller
        ' sees no band.
        If Not e.CloseReason = Windows.Forms.CloseReason.None And Not Me.DialogResult = Windows.Forms.DialogResult.OK Then
            Me.Tag = ""
        End If
    End Sub

    Private Sub genSelectRasterBand_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Me.Handle.ToString)

        'icona comune a tutte le finestre di GeoVis
        Me.Icon = BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings.AppIcon

        Me.Text = My.Resources.InfoSelectBand
        Me.btOK.Text = My.Resources.ButtonOK
        Me.btCancel.Text = My.Resources.ButtonCancel

        Me.listBands.Clear()

        Dim x As Integer = 1

        ' Themes are read by index from 1 through the returned count, and only the two image theme
        ' types are listed.
        For x = 1 To BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings.GeneralThemes.CountThemes(True, True, True, True)
            If BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings.GeneralThemes.Item(x).ThemeType = BralaRo.GeoVISpro.ThemeType.IMAGE_SINGLE_DEPTH_THEME Or BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings.GeneralThemes.Item(x).ThemeType = BralaRo.GeoVISpro.ThemeType.IMAGE_MULTI_DEPTH_THEME Then
                Dim tName As String
                Dim p As String
                tName = BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings.GeneralThemes.Item(x).InternalName
                p = MainForm.ShArcMF.TNLrequest("THEME_RASTERDEPTH |" & tName & "|")

                ' Depths 1 and 8 give one item keyed to band R. Depth 24 gives three items: theme
                ' T yields "T Band R", "T Band G" and "T Band B", tagged " |T| R ", " |T| G " and
                ' " |T| B ". Any other depth adds nothing.
                If p = "1" Then
                    Dim i As ListViewItem
                    i = listBands.Items.Add(tName)
                    i.Tag = " |" & tName & "| R "
                ElseIf p = "8" Then
                    Dim i As ListViewItem
                    i = listBands.Items.Add(tName)
                    i.Tag = " |" & tName & "| R "
                ElseIf p = "24" Then
                    Dim i As ListViewItem
                    i = listBands.Items.Add(tName & " Band R")
                    i.Tag = " |" & tName & "| R "
                    i = listBands.Items.Add(tName & " Band G")
                    i.Tag = " |" & tName & "| G "
                    i = listBands.Items.Add(tName & " Band B")
                    i.Tag = " |" & tName & "| B "
                End If

            End If
        Next

        Me.Tag = "" 'resetto questo oggetto perchè mi serve per altri motivi

    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' Tag already holds the selected band key from the selection handler, so OK only hides the
        ' form.
        Me.Hide()
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        ' Cleared so the caller sees no band even if an item was selected.
        Me.Tag = ""
        Me.Hide()
    End Sub

    Private Sub listBands_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles listBands.MouseDoubleClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub listBands_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listBands.SelectedIndexChanged
        ' Losing the selection empties Tag and disables OK, so a later OK cannot return a band
        ' that is no longer selected.
        If Me.listBands.SelectedItems.Count < 1 Then
            Me.Tag = ""
            btOK.Enabled = False
        Else
            Me.Tag = Me.listBands.SelectedItems(0).Tag
            btOK.Enabled = True
        End If
    End Sub
End Class
