' Drives a dialog for loading a raster file or editing one already loaded, and leaves the caller's
' answer in the form's Tag. On load the form tells the map engine that this window is its owner,
' and on close it undoes that. If Tag holds "$$EDIT$$" the form shows details of the existing file
' and theme; otherwise it clears itself for a new pick through btOpen. The size buttons then put
' either a " -PORTION" switch centred on the raster, or an empty string for the whole raster, into
' Tag. Option Compare Text makes string comparisons here, such as the "$$EDIT$$" test,
' case-insensitive.
Option Compare Text

Imports BralaRo.GeoVIS
Imports BralaRo.GeoVIS.Servizio
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.ThemesPRO
Imports QUARELIO.Utilities

Public Class fraLoadRaster

#Region " INTERACTION WITH FORM "
    '#################################################################################################################################

    Private Sub fraLoadRaster_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The window handle is passed as an integer so the engine can drop this form as owner. The
        ' multi-viewer is then redrawn once the dialog is gone.
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CInt(Me.Handle))
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub fraLoadRaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registers this window as owner with the engine for as long as the form is open;
        ' FormClosed sends the matching reset.
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CInt(Me.Handle))
        Me.Text = My.Resources.Resources.ToolMadCatLoadRaster
        Me.Icon = DichiarazioniGeoVIS.Settings.AppIcon
        Me.lblFilename.Text = My.Resources.Resources.InfoFilename
        Me.lblShortName.Text = My.Resources.Resources.InfoShortName
        Me.lblDateReference.Text = My.Resources.Resources.InfoReferenceDate
        ' Edit mode: the text fields, the check box and lbInfo.Tag (a key into GeneralThemes) are
        ' expected to be filled before the form is shown. Tag is cleared at once, so a later
        ' button click can store its own result there.
        If Me.Tag = "$$EDIT$$" Then
            ' Any failure while reading the file or the theme skips just that statement. If
            ' txtFilename is empty, the GoTo 0 below is never reached and errors stay ignored to
            ' the end of the sub.
            On Error Resume Next
            Me.Tag = String.Empty
            Me.txtShortName.Enabled = True
            Me.dtDateReference.Enabled = Me.chkDateReference.Checked
            If Not Me.txtFilename.Text = String.Empty Then
                Dim currentRasterInfo As New RasterInfo(Me.txtFilename.Text)
                Me.lbInfo.Text = "File info :" & vbCr
                Me.lbInfo.Text = Me.lbInfo.Text & My.Resources.Resources.InfoRows & " x " & My.Resources.Resources.InfoCols & " : " & currentRasterInfo.Rows & "x" & currentRasterInfo.Columns & vbCr & "Extents : " & currentRasterInfo.Extents & vbCr
                Me.lbInfo.Text = Me.lbInfo.Text & My.Resources.Resources.InfoColorDepth & " : " & currentRasterInfo.ColorDepth & " bits" & vbCr
                Me.lbInfo.Text = Me.lbInfo.Text & My.Resources.Resources.InfoCellsize & " : " & currentRasterInfo.CellSize
                If Me.lbInfo.Tag <> String.Empty Then
                    Me.lbInfo.Text = Me.lbInfo.Text & vbCr & "--------------------------------------------------------------------"
                    Dim currentTheme As ThemesPRO.Theme = DichiarazioniGeoVIS.Settings.GeneralThemes.Item(Me.lbInfo.Tag)
                    If currentTheme.Portion <> String.Empty Then
                        Dim portionStrings() As String = Split(currentTheme.Portion, " ")
                        Me.lbInfo.Text = Me.lbInfo.Text & vbCr & My.Resources.Resources.InfoPortionLoadedInfo & " : " & vbCr
                        ' The theme's Portion is split on single spaces, and items 1 to 4 are used
                        ' as numbers. For example, "P 10 20 110 220" shows 110-10 by 220-20, that
                        ' is 100x200.
                        Me.lbInfo.Text = Me.lbInfo.Text & My.Resources.Resources.InfoRows & " x " & My.Resources.Resources.InfoCols & " : " & portionStrings(3) - portionStrings(1) & "x" & portionStrings(4) - portionStrings(2) & vbCr
                        Dim currentExtentsString As String = MainForm.ShArcMF.TNLrequest("THEME_EXTENT |" & currentTheme.InternalName & "|")
                        ' Runs of spaces in the engine's reply are collapsed step by step so that
                        ' Split gives one item per number. The trim removes any edge space.
                        currentExtentsString = currentExtentsString.Replace("     ", " ")
                        currentExtentsString = currentExtentsString.Replace("    ", " ")
                        currentExtentsString = currentExtentsString.Replace("   ", " ")
                        currentExtentsString = currentExtentsString.Replace("  ", " ")
                        currentExtentsString = currentExtentsString.Replace("  ", " ")
                        Dim currentExtents() As String = Split(Trim(currentExtentsString), " ")
                        ' Items 0 and 2 are shown as the first corner and items 1 and 3 as the
                        ' second.
                        Me.lbInfo.Text = Me.lbInfo.Text & My.Resources.Resources.InfoExtentsLoaded & " : " & CoordinateRound(currentExtents(0), -1) & " , " & CoordinateRound(currentExtents(2), -1) & " - " & CoordinateRound(currentExtents(1), -1) & " , " & CoordinateRound(currentExtents(3), -1)
                    Else
                        Me.lbInfo.Text = Me.lbInfo.Text & vbCr & My.Resources.Resources.InfoFullExtentsLoaded
                    End If
                    If currentTheme.ChosenBands <> String.Empty Then
                        ' Only the text after "-TRANSLATE" is shown, with spaces turned into
                        ' hyphens, so " 3 2 1" becomes "-3-2-1".
                        Me.lbInfo.Text = Me.lbInfo.Text & vbCr & My.Resources.Resources.InfoBands & " : " & StringAfter(currentTheme.ChosenBands, "-TRANSLATE", False).Replace(" ", "-")
                    End If
                End If
                On Error GoTo 0
            End If
            ' Editing allows no new file and no partial load; btOpenFull turns into the OK button.
            Me.btOpen.Visible = False
            Me.btCancel.Text = My.Resources.Resources.ButtonCancel
            Me.btOpen10x10.Visible = False
            Me.btOpen20x20.Visible = False
            Me.btOpenFull.Text = My.Resources.Resources.ButtonOK
        Else
            ' New-load mode: every field is reset so that a reused form starts empty.
            Me.Tag = String.Empty
            Me.txtShortName.Enabled = False
            Me.txtShortName.Text = String.Empty
            Me.dtDateReference.Enabled = False
            Me.dtDateReference.Text = String.Empty
            Me.chkDateReference.Checked = False
            Me.lbInfo.Text = String.Empty
            Me.lbInfo.Tag = String.Empty
            If Not Me.txtFilename.Text = String.Empty Then
                ' The previous file's folder becomes the dialog's start folder before the name is
                ' cleared.
                MainForm.OpenFileDialog1.InitialDirectory = IO.Path.GetDirectoryName(Me.txtFilename.Text)
                Me.txtFilename.Text = String.Empty
            End If
            Me.btOpen.Visible = True
            Me.btCancel.Text = My.Resources.Resources.ButtonCancel
            Me.btOpen10x10.Text = My.Resources.Resources.ButtonOpen10x10Raster
            Me.btOpen10x10.Visible = True
            Me.btOpen20x20.Text = My.Resources.Resources.ButtonOpen20x20Raster
            Me.btOpen20x20.Visible = True
            Me.btOpenFull.Text = My.Resources.Resources.ButtonOpenFullRaster
        End If
    End Sub

    '#################################################################################################################################

    Private Sub btOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOpen.Click
        MainForm.OpenFileDialog1.Filter = My.Resources.Resources.InfoRasterFilter
        MainForm.OpenFileDialog1.CheckFileExists = True
        MainForm.OpenFileDialog1.FileName = ""
        If MainForm.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The folder is saved as soon as the dialog returns OK, before the file's existence is
            ' checked.
            MainInterface.SaveSetting("Interface", "LastOpenedFolder", IO.Path.GetDirectoryName(MainForm.OpenFileDialog1.FileName))
            If IO.File.Exists(MainForm.OpenFileDialog1.FileName) Then
                Me.txtFilename.Text = MainForm.OpenFileDialog1.FileName
                Dim shNameLength As Integer = 5
                ' The short name is seeded from at most the first five characters of the file
                ' name. For example, "ortho2019.tif" gives "ortho", and "map.tif" gives "map".
                If IO.Path.GetFileNameWithoutExtension(Me.txtFilename.Text).Length < 5 Then shNameLength = IO.Path.GetFileNameWithoutExtension(Me.txtFilename.Text).Length
                Dim rsShortName As String = GetRasterShortName(Me.txtFilename.Text, IO.Path.GetFileNameWithoutExtension(Me.txtFilename.Text).Substring(0, shNameLength), True)
                If Not rsShortName = String.Empty Then
                    Me.txtShortName.Text = rsShortName
                End If
                Me.txtShortName.Enabled = True
                Dim rsRefDate As String = GetRasterDataReference(IO.Path.GetFileNameWithoutExtension(Me.txtFilename.Text), False)
                If Not rsRefDate = String.Empty Then
                    ' ParseExact takes day/month/year in the invariant culture, so "5/3/2019" is 5
                    ' March 2019; any other layout throws.
                    Me.dtDateReference.Value = Date.ParseExact(rsRefDate, "d/M/yyyy", Globalization.CultureInfo.InvariantCulture)
                    Me.dtDateReference.Enabled = True
                    Me.chkDateReference.Checked = True
                Else
                    Me.dtDateReference.Enabled = False
                    Me.chkDateReference.Checked = False
                End If
                ' The summary lines are joined with vbCr into lbInfo.
                Dim currentRasterInfo As New RasterInfo(MainForm.OpenFileDialog1.FileName)
                Me.lbInfo.Text = My.Resources.Resources.InfoRows & " x " & My.Resources.Resources.InfoCols & " : " & currentRasterInfo.Rows & "x" & currentRasterInfo.Columns & vbCr
                Me.lbInfo.Text = Me.lbInfo.Text & My.Resources.Resources.InfoColorDepth & " : " & currentRasterInfo.ColorDepth & " bits" & vbCr
                Me.lbInfo.Text = Me.lbInfo.Text & My.Resources.Resources.InfoCellsize & " : " & currentRasterInfo.CellSize & vbCr
                Me.lbInfo.Text = Me.lbInfo.Text & My.Resources.Resources.InfoExtents & " : " & currentRasterInfo.Extents
            End If
        End If
    End Sub

    Private Sub TextsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilename.TextChanged, txtShortName.TextChanged
        ' The short name is capped at five characters. Changing Text here fires this handler
        ' again, but the second pass finds five or fewer characters and goes on.
        If Me.txtShortName.Text.Length > 5 Then Me.txtShortName.Text = Me.txtShortName.Text.Substring(0, 5)
        ' All three load buttons are enabled only while both the file name and the short name hold
        ' non-blank text.
        If Trim(txtFilename.Text) = String.Empty Or Trim(txtShortName.Text) = String.Empty Then
            Me.btOpen10x10.Enabled = False
            Me.btOpen20x20.Enabled = False
            Me.btOpenFull.Enabled = False
        Else
            Me.btOpen10x10.Enabled = True
            Me.btOpen20x20.Enabled = True
            Me.btOpenFull.Enabled = True
        End If
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        ' An empty Tag on cancel means no portion is set.
        Me.Tag = String.Empty
    End Sub

    Private Sub btOpen10x10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOpen10x10.Click
        ' By default the window is 334 cells square. When both Xmax and Ymax exceed 1000, the size
        ' becomes 10000 divided by the cell size instead; for example, a cell size of 25 gives 400
        ' cells.
        Dim myOverviewKMDim As Long = 334
        Dim myOverviewYDim As Long = myOverviewKMDim
        Dim currentRasterInfo As New RasterInfo(Me.txtFilename.Text)
        Dim currectCols As Long = currentRasterInfo.Columns
        Dim currectRows As Long = currentRasterInfo.Rows
        ' Long / Long gives a Double, which VB rounds back to Long here, using banker's rounding
        ' at .5.
        Dim currectXCenter As Long = currectCols / 2
        Dim currectYCenter As Long = currectRows / 2
        Dim currentXMax As Double = currentRasterInfo.Xmax
        Dim currentYMax As Double = currentRasterInfo.Ymax
        If currentXMax > 1000 And currentYMax > 1000 Then
            myOverviewKMDim = CLng(10000 / currentRasterInfo.CellSize)
            myOverviewYDim = myOverviewKMDim
        End If
        If currectCols >= myOverviewYDim And currectRows >= myOverviewKMDim Then
            ' The window is centred on the raster. For example, with 1000 columns, 800 rows and a
            ' size of 334: x runs from 500-167=333 to 333+333=666, and y from 400-167=233 to 566.
            Dim xStart As Long = currectXCenter - myOverviewYDim / 2
            Dim yStart As Long = currectYCenter - myOverviewKMDim / 2
            Dim xEnd As Long = xStart + myOverviewYDim - 1
            Dim yEnd As Long = yStart + myOverviewKMDim - 1
            ' Str puts a leading space before positive numbers, so the switch text holds double
            ' spaces, such as " -PORTION  333  233  666  566".
            Me.Tag = " -PORTION " & Str(xStart) & " " & Str(yStart) & " " & Str(xEnd) & " " & Str(yEnd)
        ElseIf currectCols >= myOverviewYDim And currectRows < myOverviewKMDim Then
            ' If the raster has too few rows, x is still centred, while y runs from the row count
            ' down to 0.
            Dim xStart As Long = currectXCenter - myOverviewYDim / 2
            Dim yStart As Long = currectRows
            Dim xEnd As Long = xStart + myOverviewYDim - 1
            Dim yEnd As Long = 0
            Me.Tag = " -PORTION " & Str(xStart) & " " & Str(yStart) & " " & Str(xEnd) & " " & Str(yEnd)
        ElseIf currectCols < myOverviewYDim And currectRows >= myOverviewKMDim Then
            ' If the raster has too few columns, x runs from the column count down to 0, while y
            ' is centred.
            Dim xStart As Long = currectCols
            Dim yStart As Long = currectYCenter - myOverviewKMDim / 2
            Dim xEnd As Long = 0
            Dim yEnd As Long = yStart + myOverviewKMDim - 1
            Me.Tag = " -PORTION " & Str(xStart) & " " & Str(yStart) & " " & Str(xEnd) & " " & Str(yEnd)
        Else
            ' When the raster is smaller than the window both ways, Tag is left empty and the
            ' whole raster is used.
            Me.Tag = String.Empty
        End If
    End Sub

    Private Sub btOpen20x20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOpen20x20.Click
        ' Same steps as btOpen10x10_Click, with twice the size: 668 cells by default, or 20000
        ' divided by the cell size when both maxima exceed 1000.
        Dim myOverviewKMDim As Long = 668
        Dim myOverviewYDim As Long = myOverviewKMDim
        Dim currentRasterInfo As New RasterInfo(Me.txtFilename.Text)
        Dim currectCols As Long = currentRasterInfo.Columns
        Dim currectRows As Long = currentRasterInfo.Rows
        Dim currectXCenter As Long = currectCols / 2
        Dim currectYCenter As Long = currectRows / 2
        Dim currentXMax As Double = currentRasterInfo.Xmax
        Dim currentYMax As Double = currentRasterInfo.Ymax
        If currentXMax > 1000 And currentYMax > 1000 Then
            myOverviewKMDim = CLng(20000 / currentRasterInfo.CellSize)
            myOverviewYDim = myOverviewKMDim
        End If
        If currectCols >= myOverviewYDim And currectRows >= myOverviewKMDim Then
            Dim xStart As Long = currectXCenter - myOverviewYDim / 2
            Dim yStart As Long = currectYCenter - myOverviewKMDim / 2
            Dim xEnd As Long = xStart + myOverviewYDim - 1
            Dim yEnd As Long = yStart + myOverviewKMDim - 1
            Me.Tag = " -PORTION " & Str(xStart) & " " & Str(yStart) & " " & Str(xEnd) & " " & Str(yEnd)
        ElseIf currectCols >= myOverviewYDim And currectRows < myOverviewKMDim Then
            Dim xStart As Long = currectXCenter - myOverviewYDim / 2
            Dim yStart As Long = currectRows
            Dim xEnd As Long = xStart + myOverviewYDim - 1
            Dim yEnd As Long = 0
            Me.Tag = " -PORTION " & Str(xStart) & " " & Str(yStart) & " " & Str(xEnd) & " " & Str(yEnd)
        ElseIf currectCols < myOverviewYDim And currectRows >= myOverviewKMDim Then
            Dim xStart As Long = currectCols
            Dim yStart As Long = currectYCenter - myOverviewKMDim / 2
            Dim xEnd As Long = 0
            Dim yEnd As Long = yStart + myOverviewKMDim - 1
            Me.Tag = " -PORTION " & Str(xStart) & " " & Str(yStart) & " " & Str(xEnd) & " " & Str(yEnd)
        Else
            Me.Tag = String.Empty
        End If
    End Sub

    Private Sub btOpenFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOpenFull.Click
        ' An empty Tag asks for the full raster, and in edit mode this is the OK button.
        Me.Tag = String.Empty
    End Sub

    Private Sub chkDateReference_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDateReference.CheckedChanged
        ' The date picker follows the check box, so a date is editable only while the box is
        ' ticked.
        Me.dtDateReference.Enabled = Me.chkDateReference.Checked
    End Sub

#End Region
    '#################################################################################################################################

    '#################################################################################################################################
    '#################################################################################################################################

End Class
