' Lets the user set how coverage, diameter and height values are split into intervals, and
' previews the resulting ranges as they change. On load it reads the coverage interval count and
' any manual interval table from velmelinModifyClass, and the diameter size and height factor from
' stored "Interface" settings. It then fills the track bars, labels and previews. Moving a track
' bar, toggling a checkbox or clicking a label (which opens an input box) rebuilds the matching
' preview through the Reset methods; a diameter change also rebuilds the height preview, because
' height rows are multiples of the diameter step. Selecting a single coverage row lets the user
' move one of its edges with Update or halve it with Split. Apply returns OK and hides the form,
' and the owner window handle is passed to TNLexecute on load and again on close.
Option Explicit On
Imports QUARELIO
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS

''' <summary>
''' The track bars hold scaled integers: tbCoverage is the number of coverage intervals, tbDiameter
''' is the diameter step in tenths, and tbHeight is the height multiplier in hundredths.
''' </summary>
Public Class velmelinSetCoverSettings
    '
    Const CoverDecimals As Integer = 1
    Const DiameterDecimals As Integer = 1
    Const HeightDecimals As Integer = 2
    '
#Region "GeneralEvents"
    '
    Private Sub velmelinSetCoverSettings_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '
        'Resetta l'Owner
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CStr(CInt(Me.Handle)))
        '
        MainForm.ShArcMultiViewerMain.Refresh()
        '
    End Sub
    '
    Private Sub velmelinSetCoverSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '
        'Set the Owner
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CStr(CInt(Me.Handle)))
        '
        Me.Icon = Settings.AppIcon
        Me.Text = My.Resources.InfoCoverSettings
        '
        'Coverage
        If velmelinModifyClass.COVERDIAMcoverageIntervals = 0 Then
            ' A stored count of 0 means real coverage values are used instead of intervals, so the
            ' checkbox is ticked and the track bar keeps its current value.
            chkCoverage.Checked = True
        Else
            chkCoverage.Checked = False
            ' Checked is set before Value, so a CheckedChanged raised here rebuilds the list with
            ' the old track bar value. The explicit ResetCoverageIntervals call below then
            ' rebuilds it with the right value or with the manual table.
            tbCoverage.Value = velmelinModifyClass.COVERDIAMcoverageIntervals
        End If
        '
        If Not velmelinModifyClass.COVERDIAMcoverageManualIntervals Is Nothing Then
            '
            ResetCoverageIntervals(True)
            '
        Else
            '
            ResetCoverageIntervals(False)
            '
        End If
        '
        Me.lblCoverage.Text = My.Resources.InfoCoverIntervals _
                            & " (" & tbCoverage.Value & ")"
        '
        Me.chkCoverage.Text = My.Resources.InfoCovDiamUseRealValue
        '
        'Diameter
        If LoadSetting("Interface", "DiameterSize", CStr(tbDiameter.Value)) = "0" Then
            ' The current track bar value is passed as the default, so a missing setting keeps the
            ' value already on the bar. A stored "0" selects real diameter values.
            chkDiameter.Checked = True
            tbDiameter.Value = tbDiameter.Value
        Else
            chkDiameter.Checked = False
            ' The stored number goes straight into the track bar, so it is in tenths. For example,
            ' "25" shows as a step of 2.5.
            tbDiameter.Value = CInt(Utilities.ToSingle(LoadSetting("Interface", "DiameterSize", CStr(tbDiameter.Value)), -1))
        End If
        '
        ResetDiameterIntervals()
        '
        Me.lblDiameter.Text = My.Resources.InfoDiameterIntervals _
                            & " (" & (tbDiameter.Value / 10) & ")"
        '
        Me.chkDiameter.Text = My.Resources.InfoCovDiamUseRealValue
        '
        'Height
        tbHeight.Value = CInt(CDbl(LoadSetting("Interface", "HeightFactor", CStr(tbHeight.Value / 100))) * 100)
        ' The stored multiplier is scaled by 100, so "1.5" becomes 150. The height preview is
        ' rebuilt again here because ResetDiameterIntervals ran before the height bar received its
        ' stored value.
        ResetHeightIntervals()
        '
        Me.lblHeight.Text = My.Resources.InfoCoverHeight _
                          & " (" & My.Resources.InfoMultiplier & " " & (tbHeight.Value / 100) & ")"
        '
        'Presets o common texts
        Me.lblFrom.Text = My.Resources.InfoFrom
        Me.lblTo.Text = My.Resources.infoTo
        Me.btUpdate.Text = My.Resources.ButtonUpdateInterval
        Me.btSplit.Text = My.Resources.ButtonSplitInterval
        Me.btApply.Text = My.Resources.ButtonApply
        Me.btCancel.Text = My.Resources.ButtonCancel
        '
        Me.lblFrom.Enabled = False
        ' The From/To editor stays disabled until tvCoverageIntervals_SelectedIndexChanged sees
        ' exactly one selected row.
        Me.txtFrom.Enabled = False
        Me.lblTo.Enabled = False
        Me.txtTo.Enabled = False
        Me.btUpdate.Enabled = False
        Me.btSplit.Enabled = False
        '
    End Sub
    '
    Private Sub tbCoverage_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCoverage.Scroll
        '
        Me.lblCoverage.Text = My.Resources.InfoCoverIntervals _
                            & " (" & tbCoverage.Value & ")"
        '
        ResetCoverageIntervals(False)
        '
    End Sub
    '
    Private Sub tbDiameter_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbDiameter.Scroll
        '
        Me.lblDiameter.Text = My.Resources.InfoDiameterIntervals _
                            & " (" & (tbDiameter.Value / 10) & ")"
        '
        ResetDiameterIntervals()
        '
    End Sub
    '
    Private Sub tbHeight_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbHeight.Scroll
        '
        Me.lblHeight.Text = My.Resources.InfoCoverHeight _
                          & " (" & My.Resources.InfoMultiplier & " " & (tbHeight.Value / 100) & ")"
        '
        ResetHeightIntervals()
        '
    End Sub
    '
    Private Sub chkCoverage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCoverage.CheckedChanged
        '
        ResetCoverageIntervals(False)
        '
    End Sub
    '
    Private Sub chkDiameter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDiameter.CheckedChanged
        '
        ResetDiameterIntervals()
        '
    End Sub
    '
    Private Sub ResetCoverageIntervals(ByVal FlagUseUserIntervals As Boolean)
        '
        Dim lvi As ListViewItem
        Dim lvsi As ListViewItem.ListViewSubItem
        Dim CoverageUnitInterval As Single
        Dim intA As Integer, UserColumns As Integer
        '
        If chkCoverage.Checked Then
            '
            tbCoverage.Enabled = False
            ' With real values selected, the list is emptied and locked, and the manual table is
            ' not shown.
            tvCoverageIntervals.Items.Clear()
            tvCoverageIntervals.Enabled = False
            '
        Else
            '
            If FlagUseUserIntervals And Not velmelinModifyClass.COVERDIAMcoverageManualIntervals Is Nothing Then
                '
                tvCoverageIntervals.Items.Clear()
                '
                UserColumns = UBound(velmelinModifyClass.COVERDIAMcoverageManualIntervals, 2)
                '
                For intA = 0 To UserColumns
                    '
                    lvi = tvCoverageIntervals.Items.Add(Format(velmelinModifyClass.COVERDIAMcoverageManualIntervals(0, intA), "0.0"))
                    ' Row 0 of the manual array holds each interval's From and row 1 its To.
                    ' UBound on dimension 2 is the last interval index, so UserColumns + 1 rows
                    ' are listed. Each Tag keeps a copy of the cell text.
                    lvi.Tag = lvi.Text
                    lvsi = lvi.SubItems.Add(Format(velmelinModifyClass.COVERDIAMcoverageManualIntervals(1, intA), "0.0"))
                    lvsi.Tag = lvsi.Text
                    '
                Next
                '
            Else
                '
                CoverageUnitInterval = 100 / tbCoverage.Value
                '
                tvCoverageIntervals.Items.Clear()
                '
                For intA = 1 To tbCoverage.Value
                    '
                    lvi = tvCoverageIntervals.Items.Add(Format((intA - 1) * CoverageUnitInterval, "0.0"))
                    ' Evenly spaced rows over 0-100. For example, a value of 4 gives a unit of 25
                    ' and the rows 0.0-25.0, 25.0-50.0, 50.0-75.0 and 75.0-100.0.
                    lvi.Tag = lvi.Text
                    lvsi = lvi.SubItems.Add(Format((intA) * CoverageUnitInterval, "0.0"))
                    lvsi.Tag = lvsi.Text
                    '
                Next
            End If
            '
            tvCoverageIntervals.Enabled = True
            ' Both controls are re-enabled here because the checked branch disables them.
            tbCoverage.Enabled = True
            '
        End If
        '
        Me.tvCoverageIntervals.SelectedItems.Clear()
        '
    End Sub
    '
    Private Sub ResetDiameterIntervals()
        '
        Dim DiameterUnitInterval As Single
        ' The step is the track bar value in tenths. For example, 25 gives 2.5, and the preview
        ' lists ten rows from 0 - 2.5 to 22.5 - 25.0, followed by "..." to show that the series
        ' continues.
        Dim intA As Integer
        '
        DiameterUnitInterval = 1 * tbDiameter.Value / 10
        '
        If chkDiameter.Checked Then
            '
            Me.txtDiameterIntervals.Text = My.Resources.InfoCovDiamUseRealValue
            ' The checked branch only shows the real-value message and locks the bar; the
            ' unchecked branch unlocks it again.
            tbDiameter.Enabled = False
            '
        Else
            '
            Me.txtDiameterIntervals.Text = "0 - " & Format(DiameterUnitInterval, "0.0")
            '
            For intA = 2 To 10
                '
                Me.txtDiameterIntervals.Text = txtDiameterIntervals.Text _
                                               & vbCrLf _
                                               & Format((intA - 1) * DiameterUnitInterval, "0.0") _
                                               & " - " _
                                               & Format((intA) * DiameterUnitInterval, "0.0")
                '
            Next
            '
            Me.txtDiameterIntervals.Text = txtDiameterIntervals.Text & vbCrLf & "..."
            '
            tbDiameter.Enabled = True
            '
        End If
        '
        ResetHeightIntervals()
        '
    End Sub
    '
    Private Sub ResetHeightIntervals()
        '
        Dim HeightFactor As Single
        Dim DiameterUnitInterval As Single
        Dim intA As Integer
        '
        DiameterUnitInterval = 1 * tbDiameter.Value / 10
        '
        Try
            ' The bar is in hundredths, so 150 gives a factor of 1.5. If the conversion throws,
            ' the bar is reset to 0 and the factor stays 0, so the preview reads "Disabled", as it
            ' does for a zero factor.
            HeightFactor = Utilities.ToSingle(tbHeight.Value / 100, -1)
        Catch ex As Exception
            tbHeight.Value = 0
        End Try
        '
        If HeightFactor <= 0 Then
            '
            Me.txtHeightIntervals.Text = "Disabled"
            '
        End If
        '
        If HeightFactor > 0 Then
            '
            Me.txtHeightIntervals.Text = "0 - " & Format(DiameterUnitInterval * HeightFactor, "0.00") & vbTab
            ' A second tab is added when the first upper value is under 100, so its shorter text
            ' lines up with the parenthesised column of the rows below.
            If DiameterUnitInterval * HeightFactor < 100 Then
                Me.txtHeightIntervals.Text = txtHeightIntervals.Text & vbTab
            End If
            ' Each height row is followed by the diameter range it is scaled from. With a step of
            ' 2.5 and a factor of 1.5 the rows begin "0 - 3.75 ( > 0 - 2.5 )" and "3.75 - 7.50 ( >
            ' 2.5 - 5.0 )".
            Me.txtHeightIntervals.Text = txtHeightIntervals.Text _
                                         & "( > 0 - " _
                                         & Format(DiameterUnitInterval, "0.0") _
                                         & " )"
            '
            For intA = 2 To 10
                '
                Me.txtHeightIntervals.Text = txtHeightIntervals.Text _
                                                & vbCrLf _
                                                & Format((intA - 1) * DiameterUnitInterval * HeightFactor, "0.00") _
                                                & " - " _
                                                & Format((intA) * DiameterUnitInterval * HeightFactor, "0.00")
                '
                Me.txtHeightIntervals.Text = txtHeightIntervals.Text _
                                             & vbTab _
                                             & "( > " _
                                             & Format((intA - 1) * DiameterUnitInterval, "0.0") _
                                             & " - " _
                                             & Format((intA) * DiameterUnitInterval, "0.0") _
                                             & " )"
                '
            Next
            '
            Me.txtHeightIntervals.Text = txtHeightIntervals.Text & vbCrLf & "..."
            '
        End If
        '
    End Sub
    '
    Private Sub btApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btApply.Click
        '
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' The form is hidden rather than closed, so the caller still has the form and can read its
        ' control values after the OK result.
        Me.Hide()
        '
    End Sub
    '
    Private Sub lblDiameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDiameter.Click
        '
        Dim Prmt As String
        Dim NewDiameter As Single
        '
        Prmt = InputBox(My.Resources.InfoDiameterIntervals, , tbDiameter.Value / 10)
        ' The typed value is scaled to tenths to match tbDiameter, so 3.5 becomes 35.
        Prmt = Utilities.ToDouble(Prmt, -1)
        NewDiameter = Utilities.ToDouble(CDbl(Prmt) * 10, 1)
        '
        If NewDiameter > 0 Then
            ' Only a positive value is applied, and it is clamped to the track bar's range before
            ' being assigned.
            If NewDiameter > tbDiameter.Maximum Then
                NewDiameter = tbDiameter.Maximum
            End If
            If NewDiameter < tbDiameter.Minimum Then
                NewDiameter = tbDiameter.Minimum
            End If
            '
            Me.tbDiameter.Value = CInt(NewDiameter)
            ' Setting Value in code does not raise Scroll, so the handler is called directly to
            ' refresh the label and the diameter and height previews.
            Me.tbDiameter_Scroll(Nothing, Nothing)
            '
        End If
        '
    End Sub
    '
    Private Sub lblHeight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHeight.Click
        '
        Dim Prmt As String
        Dim NewHeight As Single
        '
        Prmt = InputBox(My.Resources.InfoMultiplier, , tbHeight.Value / 100)
        ' The typed multiplier is scaled to hundredths, so 1.25 becomes 125.
        Prmt = Utilities.ToDouble(Prmt, -1)
        NewHeight = Utilities.ToDouble(CDbl(Prmt) * 100, 2)
        '
        If NewHeight >= 0 Then
            ' Unlike the diameter, zero is accepted here, and a factor of 0 makes the height
            ' preview show "Disabled".
            If NewHeight > tbHeight.Maximum Then
                NewHeight = tbHeight.Maximum
            End If
            If NewHeight < tbHeight.Minimum Then
                NewHeight = tbHeight.Minimum
            End If
            '
            Me.tbHeight.Value = CInt(NewHeight)
            Me.tbHeight_Scroll(Nothing, Nothing)
            '
        End If
        '
    End Sub
    '
    Private Sub lblCoverage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCoverage.Click
        '
        Dim Coverage As String
        Dim NewCoverage As Integer
        '
        Coverage = InputBox(My.Resources.InfoCoverIntervals, , tbCoverage.Value)
        ' The input is taken as a whole count of intervals. Only a positive count is applied, and
        ' it is capped at the track bar maximum.
        NewCoverage = CInt(Utilities.ToLong(Coverage))
        '
        If NewCoverage > 0 Then
            If NewCoverage > tbCoverage.Maximum Then
                NewCoverage = tbCoverage.Maximum
            End If
            '
            Me.tbCoverage.Value = CInt(NewCoverage)
            ' The Scroll handler regenerates evenly spaced rows, so any Update or Split edits in
            ' the list are replaced.
            Me.tbCoverage_Scroll(Nothing, Nothing)
            '
        End If
        '
    End Sub
    '
#End Region
#Region "CoverageIntervals"
    '
    Private Sub tvCoverageIntervals_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvCoverageIntervals.SelectedIndexChanged
        '
        Dim lvi As ListViewItem
        '
        If tvCoverageIntervals.SelectedItems.Count <> 1 Then
            ' Editing needs exactly one selected row; none, or a multiple selection, locks the
            ' editor.
            lblFrom.Enabled = False
            txtFrom.Enabled = False
            lblTo.Enabled = False
            txtTo.Enabled = False
            btUpdate.Enabled = False
            btSplit.Enabled = False
        Else
            '
            lblFrom.Enabled = True
            txtFrom.Enabled = True
            lblTo.Enabled = True
            txtTo.Enabled = True
            btUpdate.Enabled = True
            ' Split is allowed only below the track bar maximum, because each split adds one row
            ' and raises tbCoverage by one.
            If tbCoverage.Value < tbCoverage.Maximum Then btSplit.Enabled = True
            '
            lvi = tvCoverageIntervals.SelectedItems.Item(0)
            '
            txtFrom.Text = lvi.Text
            txtTo.Text = lvi.SubItems(1).Text
            '
            btUpdate.Tag = lvi.Index
            ' The row index is kept in both button Tags for btUpdate_Click and btSplit_Click to
            ' read.
            btSplit.Tag = lvi.Index
            '
            If lvi.Index = 0 Then
                ' The first row's From and the last row's To are the outer edges of the list, so
                ' they cannot be edited.
                txtFrom.Enabled = False
                lblFrom.Enabled = False
            End If
            If lvi.Index = tvCoverageIntervals.Items.Count - 1 Then
                txtTo.Enabled = False
                lblTo.Enabled = False
            End If
            '
        End If
    End Sub
    '
    Private Sub btUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdate.Click
        '
        Dim intSIN As Integer
        Dim PrecisionFormat As String
        Dim UpperBound As Single
        Dim LowerBound As Single
        Dim NewLowerBound As Single
        Dim NewUpperBound As Single
        '
        intSIN = CInt(btUpdate.Tag)
        '
        PrecisionFormat = "0"
        ' The format becomes "0." followed by CoverDecimals zeros, which is "0.0" with the current
        ' constant.
        PrecisionFormat = PrecisionFormat & "."
        '
        For intA As Integer = 1 To velmelinSetCoverSettings.CoverDecimals
            '
            PrecisionFormat = PrecisionFormat & "0"
            '
        Next
        '
        NewLowerBound = Utilities.ToSingle(txtFrom.Text, 1)
        NewUpperBound = Utilities.ToSingle(txtTo.Text, 1)
        '
        If intSIN = 0 Then
            LowerBound = Utilities.ToSingle(0, 1)
        Else
            ' The limits come from the neighbours: the previous row's From and the next row's To,
            ' or 0 and 100 at the ends. Any moved edge must stay strictly inside that span.
            LowerBound = Utilities.ToSingle(tvCoverageIntervals.Items(intSIN - 1).SubItems(0).Text, 1)
        End If
        If intSIN = tvCoverageIntervals.Items.Count - 1 Then
            ' For example, with rows 0-25, 25-50, 50-75 and 75-100, selecting row 1 gives limits
            ' of 0 and 75. Entering 30 and 60 passes both checks and produces 0-30, 30-60, 60-75
            ' and 75-100.
            UpperBound = Utilities.ToSingle(100, 1)
        Else
            UpperBound = Utilities.ToSingle(tvCoverageIntervals.Items(intSIN + 1).SubItems(1).Text, 1)
        End If
        '
        If txtFrom.Enabled Then
            '
            If NewLowerBound > LowerBound And NewLowerBound < NewUpperBound _
                And (NewUpperBound < UpperBound Or Not txtTo.Enabled) Then
                '
                tvCoverageIntervals.Items(intSIN - 1).SubItems(1).Text = _
                                Format(NewLowerBound, PrecisionFormat)
                ' A From edit rewrites the previous row's To as well, so adjacent rows keep
                ' sharing one boundary.
                tvCoverageIntervals.Items(intSIN).SubItems(0).Text = _
                                Format(NewLowerBound, PrecisionFormat)
                '
            ElseIf UpperBound = 100 And NewLowerBound < NewUpperBound And NewLowerBound > LowerBound Then
                '
                tvCoverageIntervals.Items(intSIN - 1).SubItems(1).Text = _
                                Format(NewLowerBound, PrecisionFormat)
                ' This branch accepts the lower edit when the span above reaches 100 even though
                ' the upper test failed; the To block below then checks the upper value on its
                ' own.
                tvCoverageIntervals.Items(intSIN).SubItems(0).Text = _
                                Format(NewLowerBound, PrecisionFormat)
                '
            Else
                '
                AudioUtilities.Beep()
                ' If no branch accepts the values, the method beeps and stops without clearing the
                ' selection.
                Exit Sub
                '
            End If
        End If
        '
        If txtTo.Enabled Then
            '
            If NewLowerBound > LowerBound And NewUpperBound > NewLowerBound _
                And (NewUpperBound < UpperBound Or Not txtFrom.Enabled) Then
                '
                tvCoverageIntervals.Items(intSIN).SubItems(1).Text = _
                                Format(NewUpperBound, PrecisionFormat)
                ' A To edit rewrites the next row's From as well, keeping the rows contiguous.
                tvCoverageIntervals.Items(intSIN + 1).SubItems(0).Text = _
                                Format(NewUpperBound, PrecisionFormat)
                '
            ElseIf LowerBound = 0 And NewUpperBound > LowerBound And NewUpperBound < UpperBound Then
                '
                tvCoverageIntervals.Items(intSIN).SubItems(1).Text = _
                                Format(NewUpperBound, PrecisionFormat)
                ' Next to the first row, the lower limit is 0, so the upper value only has to lie
                ' between 0 and the next row's To.
                tvCoverageIntervals.Items(intSIN + 1).SubItems(0).Text = _
                                Format(NewUpperBound, PrecisionFormat)
                '
            Else
                '
                AudioUtilities.Beep()
                Exit Sub
                '
            End If
        End If
        '
        tvCoverageIntervals.SelectedItems.Clear()
        '
    End Sub
    '
    Private Sub btSplit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSplit.Click
        '
        Dim lvi As ListViewItem
        ' Split makes room by appending a copy of the last row and shifting the rows after the
        ' selected one down by one place. It then divides the selected row at its midpoint between
        ' that row and the next.
        Dim lvsi As ListViewItem.ListViewSubItem
        Dim intSIN As Integer
        Dim intA As Integer
        Dim SplitValue As Single
        '
        intSIN = CInt(btSplit.Tag)
        '
        If tbCoverage.Value < tbCoverage.Maximum Then
            '
            'add new (copy last)
            lvi = tvCoverageIntervals.Items.Add(tvCoverageIntervals.Items(tbCoverage.Value - 1).Text)
            lvi.Tag = lvi.Text
            lvsi = lvi.SubItems.Add(tvCoverageIntervals.Items(tbCoverage.Value - 1).SubItems(1).Text)
            lvsi.Tag = lvsi.Text
            '
            For intA = tbCoverage.Value - 1 To intSIN + 2 Step -1
                '
                tvCoverageIntervals.Items(intA).Text = tvCoverageIntervals.Items(intA - 1).Text
                ' The loop copies each row from the one above, working upward from the end, and
                ' stops before the row right after the split so that row can be overwritten. Each
                ' Tag is refreshed to match its Text.
                tvCoverageIntervals.Items(intA).Tag = tvCoverageIntervals.Items(intA).Text
                tvCoverageIntervals.Items(intA).SubItems(1).Text = tvCoverageIntervals.Items(intA - 1).SubItems(1).Text
                tvCoverageIntervals.Items(intA).SubItems(1).Tag = tvCoverageIntervals.Items(intA).SubItems(1).Text
                '
            Next
            '
            SplitValue = (Utilities.ToSingle(tvCoverageIntervals.Items(intSIN).Text, -1) _
                          + Utilities.ToSingle(tvCoverageIntervals.Items(intSIN).SubItems(1).Text, -1)) / 2
            ' For example, with 0-25, 25-50, 50-75 and 75-100, splitting row 1 gives a midpoint of
            ' 37.5. The result is 0-25, 25-37.5, 37.5-50, 50-75 and 75-100.
            tvCoverageIntervals.Items(intSIN).SubItems(1).Text = Format(SplitValue, "0.0")
            tvCoverageIntervals.Items(intSIN).SubItems(1).Tag = tvCoverageIntervals.Items(intSIN).SubItems(1).Text
            '
            tvCoverageIntervals.Items(intSIN + 1).Text = Format(SplitValue, "0.0")
            tvCoverageIntervals.Items(intSIN + 1).Tag = tvCoverageIntervals.Items(intSIN + 1).Text
            If intSIN + 2 < tvCoverageIntervals.Items.Count Then
                ' The new row's To is taken from the next row's From, which still holds the old
                ' upper edge. When the last row is split there is no next row, so the copied last
                ' To, such as 100, is kept.
                tvCoverageIntervals.Items(intSIN + 1).SubItems(1).Text = tvCoverageIntervals.Items(intSIN + 2).Text
            End If
            tvCoverageIntervals.Items(intSIN + 1).SubItems(1).Tag = _
                                            tvCoverageIntervals.Items(intSIN + 1).SubItems(1).Text
            '
            tbCoverage.Value = tbCoverage.Value + 1
            ' The label is updated by hand instead of calling tbCoverage_Scroll, which would
            ' regenerate the list and undo the split.
            Me.lblCoverage.Text = My.Resources.InfoCoverIntervals _
                                  & " (" & tbCoverage.Value & ")"
            '
            tvCoverageIntervals.SelectedItems.Clear()
            '
        End If
        '
    End Sub
    '
#End Region
    '
End Class
