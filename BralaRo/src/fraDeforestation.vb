' Dialog for choosing a database type (land cover or land use) and two years to compare from the
' main layer's code attributes. ResetWindow fills both year lists from parallel arrays. Each year
' change re-checks whether Apply can be enabled. Both buttons hide the form after setting
' DialogResult, so the caller reads the result and selections afterwards.
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.FRA.MainProcedures

Public Class fraDeforestation

    ''' <summary>
    ''' Filled together by FRAgetCodeAttributes; list entry k corresponds to array index k+1 because
    ''' element 0 is never listed.
    ''' </summary>
    Public YearArray() As String, NameArray() As String

    Private Sub fraDeforestation_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CInt(Me.Handle))
        Me.Icon = Settings.AppIcon

        lblType.Text = My.Resources.InfoType
        radLandCover.Text = My.Resources.InfoLandCoverDatabase
        ' The type stays as the caller set it (the designer checks land cover). The lists fill only
        ' when ResetWindow runs or the type changes.
        radLandUse.Text = My.Resources.InfoLandUseDatabase
        lblStart.Text = My.Resources.InfoYear & " 1"
        lblEnd.Text = My.Resources.InfoYear & " 2"
        chkSelect.Text = My.Resources.InfoSelectChangedPolygons
        btCancel.Text = My.Resources.ButtonCancel
        btOpen.Text = My.Resources.ButtonApply
        ' Stays disabled until YearChanged sees two non-empty, different selections.
        btOpen.Enabled = False
    End Sub

    Function ResetWindow(ByVal aType As String) As Boolean
        Dim I As Integer

        ResetWindow = False

        ' On failure the lists keep their previous items; DatabaseTypeChanged then clears them.
        If FRAgetCodeAttributes(Settings.LayerMain, YearArray, NameArray, aType) = False Then
            Exit Function
        End If

        cmbStart.Items.Clear()
        cmbEnd.Items.Clear()

        ' Starts at 1, so an array of length 4 yields three entries such as "year (name)" built
        ' from indexes 1 to 3.
        For I = 1 To YearArray.Length - 1
            cmbStart.Items.Add(YearArray(I) & " (" & NameArray(I) & ")")
            cmbEnd.Items.Add(YearArray(I) & " (" & NameArray(I) & ")")
        Next

        ' Returns True only when at least one year was listed, so an array of length 1 still gives
        ' False.
        If cmbStart.Items.Count > 0 Then ResetWindow = True
    End Function

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.DialogResult = DialogResult.Cancel
        ' Hide rather than Close, so the caller can still read the arrays and combo texts.
        Me.Hide()
    End Sub
    Private Sub btOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOpen.Click
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub
    Private Sub YearChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStart.SelectedIndexChanged, cmbEnd.SelectedIndexChanged
        btOpen.Enabled = False

        ' Do not allow to select the same database with the same type
        If Trim(cmbStart.Text) = String.Empty Then Exit Sub
        If Trim(cmbEnd.Text) = String.Empty Then Exit Sub
        ' Identical texts mean the same year; clearing the combo not just changed leaves Apply
        ' disabled.
        If cmbStart.Text = cmbEnd.Text And (radLandCover.Checked Or radLandUse.Checked) Then
            If sender.Name = "cmbStart" Then
                cmbEnd.Text = String.Empty
            ElseIf sender.Name = "cmbEnd" Then
                cmbStart.Text = String.Empty
            End If
        Else
            btOpen.Enabled = True
        End If
    End Sub

    Private Sub DatabaseTypeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radLandCover.CheckedChanged, radLandUse.CheckedChanged
        Dim bolYear As Boolean

        If radLandCover.Checked Then
            bolYear = ResetWindow("LC")
        ElseIf radLandUse.Checked Then
            bolYear = ResetWindow("LU")
        Else
            cmbStart.Items.Clear()
            cmbEnd.Items.Clear()
        End If

        If bolYear Then
            ' Re-validates the two texts against the refilled lists.
            YearChanged(cmbStart, Nothing)
        Else
            ' Reached on lookup failure or with neither type checked; both lists are emptied and
            ' Apply is disabled.
            cmbStart.Text = String.Empty
            cmbStart.Items.Clear()
            cmbEnd.Text = String.Empty
            cmbEnd.Items.Clear()
            btOpen.Enabled = False
        End If
    End Sub
End Class
