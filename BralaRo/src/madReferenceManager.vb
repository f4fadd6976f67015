' A form that lists the reference-layer themes from Settings.GeneralThemes and lets the user add,
' delete, reorder and set the symbology of them. Each button that acts on a theme puts the
' selected theme's name in the form's Tag, calls a named function through
' MainInterface.ExecuteFunction with an empty argument string, and then clears Tag. The form's
' window handle is registered through a GOOGLE_SET_OWNER command when the form loads and released
' when it closes. The list is rebuilt from scratch whenever themes may have been added or removed.
Imports BralaRo.GeoVIS
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS

Public Class madReferenceManager

    Private Sub madReferenceManager_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Sends the same handle text that was sent at load, then refreshes the main viewer.
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Me.Handle.ToString)
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub madReferenceManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Me.Handle.ToString)

        Me.Icon = Settings.AppIcon
        Me.Text = My.Resources.ToolMadCatReferenceManager
        Me.btAdd.Text = My.Resources.ButtonAdd
        Me.btSymbology.Text = My.Resources.ButtonSetSymbology
        Me.btUp.Text = My.Resources.ButtonUp
        Me.btDown.Text = My.Resources.ButtonDown
        Me.btDel.Text = My.Resources.ButtonDelete
        Me.btExit.Text = My.Resources.ButtonClose

        Me.LoadRefLayerSelection()
        ' Tag starts empty and holds a theme name only while a button handler's function call
        ' runs.
        Me.Tag = String.Empty

    End Sub

    ''' <summary>
    ''' Clears both the items and the columns, so repeated calls never duplicate rows or headers. It
    ''' then adds one row for each theme of type ReferenceLayer, showing its name, feature-type
    ''' label, object count and path.
    ''' </summary>
    Public Sub LoadRefLayerSelection()
        Dim Li As ListViewItem
        Dim Summary As String
        Dim ThemeName As String
        Dim NumObj As Long
        Dim ThemeDetails As String
        Dim ThemePath As String

        listThemes.Items.Clear()
        listThemes.Columns.Clear()

        listThemes.Columns.Add("Name")
        listThemes.Columns.Add("Type")
        listThemes.Columns.Add("Details")
        listThemes.Columns.Add("Last load/save path")

        ' CountThemes is called with all four flags True, and themes are read by 1-based index up
        ' to that count.
        Dim NumThemes As Integer = Settings.GeneralThemes.CountThemes(True, True, True, True)
        For i As Integer = 1 To NumThemes
            If Settings.GeneralThemes.Item(i).ThemeType = BralaRo.GeoVISpro.ThemeType.ReferenceLayer Then
                ThemeName = Settings.GeneralThemes.Item(i).InternalName

                ' Each feature type picks both its label and its counting function. An unknown
                ' type gets the undefined label and a count of 0.
                Select Case Theme.ThemeGetFeatureType(ThemeName)
                    Case FeatureType.Points
                        ThemeDetails = My.Resources.InfoPOINTS
                        NumObj = Theme.ThemeNumPoints(ThemeType.ReferenceLayer, ThemeName, False)
                    Case FeatureType.Arcs
                        ThemeDetails = My.Resources.InfoARCS
                        NumObj = Theme.ThemeNumArcs(ThemeType.ReferenceLayer, ThemeName, False)
                    Case FeatureType.Polygons
                        ThemeDetails = My.Resources.InfoPOLYGONS
                        NumObj = Theme.ThemeNumPolygons(ThemeType.ReferenceLayer, ThemeName, False)
                    Case Else
                        ThemeDetails = My.Resources.InfoUNDEFINED
                        NumObj = 0
                End Select

                ' For example, a point theme with 12 points shows "12 objects". This text is not
                ' taken from the resources.
                Summary = CStr(NumObj) & " objects"

                ThemePath = Settings.GeneralThemes.Item(i).Path

                ' aggiunge le info sulla riga
                Li = listThemes.Items.Add(ThemeName)
                ' Rows with no objects, including those of undefined type, are drawn in gray.
                If (NumObj <= 0) Then
                    Li.ForeColor = Color.Gray
                End If
                Li.SubItems.Add(ThemeDetails)
                Li.SubItems.Add(Summary)
                Li.SubItems.Add(ThemePath)
            End If
        Next

        ' Columns are sized after every row is added, so each width fits its longest cell.
        listThemes.Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        listThemes.Columns(1).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        listThemes.Columns(2).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        listThemes.Columns(3).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
    End Sub


    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' Adding needs no selection, and the list is rebuilt afterwards so a new theme shows up.
        MainInterface.ExecuteFunction("MCRLaddLayer", "")
        Me.LoadRefLayerSelection()
    End Sub

    Private Sub btSymbology_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSymbology.Click
        ' Only the first selected row is used. With nothing selected, the handler only beeps.
        If (Me.listThemes.SelectedItems.Count > 0) Then
            Me.Tag = Me.listThemes.SelectedItems(0).Text
            MainInterface.ExecuteFunction("MCRLsymbology", "")
            ' Tag is cleared at once, so a later call does not see this theme name.
            Me.Tag = String.Empty
        Else
            QUARELIO.AudioUtilities.Beep()
        End If
    End Sub

    Private Sub btUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUp.Click
        ' Up and down stay enabled without a selection, so the beep here is reachable.
        If (Me.listThemes.SelectedItems.Count > 0) Then
            Me.Tag = Me.listThemes.SelectedItems(0).Text
            MainInterface.ExecuteFunction("MCRLmoveUp", "")
            Me.Tag = String.Empty
        Else
            QUARELIO.AudioUtilities.Beep()
        End If
    End Sub

    Private Sub btDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDown.Click
        If (Me.listThemes.SelectedItems.Count > 0) Then
            Me.Tag = Me.listThemes.SelectedItems(0).Text
            MainInterface.ExecuteFunction("MCRLmoveDown", "")
            Me.Tag = String.Empty
        Else
            QUARELIO.AudioUtilities.Beep()
        End If
    End Sub

    Private Sub btDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDel.Click
        If (Me.listThemes.SelectedItems.Count > 0) Then
            Me.Tag = Me.listThemes.SelectedItems(0).Text
            MainInterface.ExecuteFunction("MCRLdelLayer", "")
            Me.Tag = String.Empty
            ' The list is rebuilt after the call so that it matches Settings.GeneralThemes again.
            Me.LoadRefLayerSelection()
        Else
            QUARELIO.AudioUtilities.Beep()
        End If
    End Sub

    Private Sub listThemes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listThemes.SelectedIndexChanged
        ' Only the delete and symbology buttons follow the selection.
        If (Me.listThemes.SelectedItems.Count > 0) Then
            Me.btDel.Enabled = True
            Me.btSymbology.Enabled = True
        Else
            Me.btDel.Enabled = False
            Me.btSymbology.Enabled = False
        End If
    End Sub
End Class
