' Lets the user pick a layer, either one of three fixed layer options shown as radio buttons or
' one reference-layer theme from a list showing its feature type and object count. The caller
' picks the mode by calling LoadBaseLayerSelection or LoadRefLayerSelection before showing the
' form. The choice is returned in Me.Tag, which Load resets to empty. FormClosing reads the choice
' from whichever controls are visible, and a double-click on the list can set it directly. The
' closing handlers also pass the form's window handle to MainForm.ShArcMF through TNLexecute.
Imports BralaRo.GeoVIS

Public Class genSelectTheme

    Private Sub genSelectTheme_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The handle is sent as decimal text, and the main viewer is redrawn after the reset
        ' command.
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CStr(CInt(Me.Handle)))
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub genSelectTheme_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CStr(CInt(Me.Handle)))
        Me.Icon = Settings.AppIcon
        ' ----- (updated 2010.06.18)
        If listThemes.Visible Then
            ' With no list item selected, the tag keeps its earlier value, which is empty unless a
            ' double-click already set it.
            If listThemes.SelectedItems.Count > 0 Then Me.Tag = listThemes.SelectedItems(0).Text

            ' ----- (updated on 2010.02.01)
        ElseIf radioMain.Visible And radioSamples.Visible And radioExtra.Visible Then
            ' ----- Caso in cui mi servono le 3 opzioni
            If radioMain.Checked Then
                ' The tag holds the same resource string that Load used as this radio's caption,
                ' so callers can compare the result against those resources; with no radio checked
                ' the tag is unchanged.
                Me.Tag = My.Resources.ThemeMadCatMainLayer
            ElseIf radioSamples.Checked Then
                Me.Tag = My.Resources.ThemeMadCatSamplesLayer
            ElseIf radioExtra.Checked Then
                Me.Tag = My.Resources.ThemeMadCatExtraLayer
            End If
        End If
    End Sub

    Private Sub genSelectTheme_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Resources.InfoSelectlayer
        Me.radioMain.Text = My.Resources.ThemeMadCatMainLayer
        Me.radioSamples.Text = My.Resources.ThemeMadCatSamplesLayer
        Me.radioExtra.Text = My.Resources.ThemeMadCatExtraLayer
        Me.btOK.Text = My.Resources.ButtonOK
        Me.btCancel.Text = My.Resources.ButtonCancel
        ' An empty tag means no choice was made.
        Me.Tag = String.Empty
    End Sub

    Public Sub LoadBaseLayerSelection()
        ' Hiding the list makes FormClosing read the three radio buttons instead.
        listThemes.Visible = False
        radioMain.Visible = True
        radioSamples.Visible = True
        radioExtra.Visible = True
    End Sub

    Public Sub LoadRefLayerSelection()

        ' Every chooser stays hidden while the list is rebuilt, and only the list is shown at the
        ' end.
        listThemes.Visible = False
        radioMain.Visible = False
        radioSamples.Visible = False
        radioExtra.Visible = False

        Me.listThemes.Items.Clear()
        Me.listThemes.Columns.Clear()

        Me.listThemes.Columns.Add("Name")
        Me.listThemes.Columns.Add("Type")
        Me.listThemes.Columns.Add("Details")

        Dim i As Integer
        Dim KeyTheme As String
        Dim GeoType As GeoVISpro.ThemeType
        Dim Description As String = String.Empty
        Dim Info As String
        Dim lvi As ListViewItem
        Dim xValue As Long

        ' The collection is read from index 1 up to the count returned with all four flags set,
        ' and only reference layers are kept.
        For i = 1 To Settings.GeneralThemes.CountThemes(True, True, True, True)
            GeoType = Settings.GeneralThemes.Item(i).ThemeType
            If GeoType = GeoVISpro.ThemeType.ReferenceLayer Then
                KeyTheme = Settings.GeneralThemes.Item(i).InternalName
                ' The feature type picks both the label and which counting call is used; any other
                ' type gets a count of 0.
                Select Case Theme.ThemeGetFeatureType(KeyTheme)
                    Case DichiarazioniGeoVIS.FeatureType.Points
                        Description = My.Resources.InfoPOINTS
                        xValue = Theme.ThemeNumPoints(DichiarazioniGeoVIS.ThemeType.ReferenceLayer, KeyTheme, False)
                    Case DichiarazioniGeoVIS.FeatureType.Arcs
                        Description = My.Resources.InfoARCS
                        xValue = Theme.ThemeNumArcs(DichiarazioniGeoVIS.ThemeType.ReferenceLayer, KeyTheme, False)
                    Case DichiarazioniGeoVIS.FeatureType.Polygons
                        Description = My.Resources.InfoPOLYGONS
                        xValue = Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.ReferenceLayer, KeyTheme, False)
                    Case Else
                        Description = My.Resources.InfoUNDEFINED
                        xValue = 0
                End Select
                Info = CStr(xValue) & " objects"
                lvi = Me.listThemes.Items.Add(KeyTheme)
                ' Layers with no objects stay selectable but are greyed, for example a polygon
                ' layer showing "0 objects".
                If xValue <= 0 Then lvi.ForeColor = Color.Gray
                lvi.SubItems.Add(Description)
                lvi.SubItems.Add(Info)
            End If
        Next

        ' Columns are sized to their content only after every row has been added.
        listThemes.Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        listThemes.Columns(1).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        listThemes.Columns(2).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)


        Me.listThemes.Visible = True
    End Sub

    Private Sub listThemes_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listThemes.DoubleClick
        If listThemes.SelectedItems.Count > 0 Then
            ' Hide does not raise FormClosing, so the tag and OK result set here are what the
            ' caller receives.
            Me.Tag = listThemes.SelectedItems(0).Text
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Hide()
        End If
    End Sub
End Class
