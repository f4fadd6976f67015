' A Windows form that lets the user set a target canopy cover percentage and a tree diameter,
' previews a random tree pattern at the current map scale, and starts an interactive polygon pick
' in the main viewer. Load reads the saved values, sets Started and draws the preview. Every
' percentage or diameter control writes into a text box. That text box's TextChanged handler
' clamps the value, saves it, copies it to velmelinModifyClass and calls DrawSample. DrawSample
' first searches for a cell grid where the needed tree count fits one tree per cell, then fills
' random cells until the covered pixel area reaches the target.
Imports GeoVipr
Imports QUARELIO.CoordUtilities
Imports QUARELIO.Utilities
Imports BralaRo.GeoVIS
Imports BralaRo.GeoVIS.Colorazione
Imports MireVik.GeoVipr

Public Class velmelinSetCoverByTemplate
    ''' <summary>
    ''' Polygon pick state, reset to "nothing picked" each time btCode starts a new pick.
    ''' </summary>
    Private PolID As Long
    Private PolCODE As String

    ''' <summary>
    ''' Target cover in percent, kept between 1 and 100 by txtPerc_TextChanged; DrawSample raises it
    ''' to at least 1.
    ''' </summary>
    Public PercCover As Single
    ''' <summary>
    ''' Tree diameter in map units, at least 0.01 after txtDiam_TextChanged; DrawSample raises it to
    ''' at least 1.
    ''' </summary>
    Public TreeDiameter As Single

    ''' <summary>
    ''' Stays False until Load has filled every control, so the TextChanged events raised during
    ''' Load do not draw a preview from half-set values.
    ''' </summary>
    Friend Started As Boolean = False
    ''' <summary>
    ''' Set while chkHideTools resizes the form, so the intermediate SizeChanged events do not
    ''' redraw the preview each time.
    ''' </summary>
    Friend SuspendRefresh As Boolean = False

    '//////////////////////////////////////////////////////////////////////////////////////////////////////////// OPERAZIONI GRAFICHE
    Private Sub velmelinSetCoverByTemplate_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' Releases the viewer ownership that Load claimed with the same window handle.
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CInt(Me.Handle).ToString)

        ' Ends any polygon pick that btCode may have started, then refreshes the viewer to clear
        ' its drawing.
        ExecuteFunction_Base("IACTdigitstop")
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub velmelinSetCoverByTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Claims the viewer for this window; FormClosed must release it with the same handle.
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CInt(Me.Handle).ToString)

        Me.Text = My.Resources.ToolCodeByTemplate
        Me.Location = DichiarazioniGeoVIS.PositionSetCoverByTemplate

        ' Each preset button's caption is built from its Tag, and btPercPreset_Click reads the
        ' same Tag, so a preset is changed by editing the Tag alone.
        btPerc1.Text = ToDouble(btPerc1.Tag) & "%"
        btPerc2.Text = ToDouble(btPerc2.Tag) & "%"
        btPerc3.Text = ToDouble(btPerc3.Tag) & "%"
        btPerc4.Text = ToDouble(btPerc4.Tag) & "%"
        btPerc5.Text = ToDouble(btPerc5.Tag) & "%"
        btPerc6.Text = ToDouble(btPerc6.Tag) & "%"

        btDiam1.Text = ToDouble(btDiam1.Tag)
        btDiam2.Text = ToDouble(btDiam2.Tag)
        btDiam3.Text = ToDouble(btDiam3.Tag)
        btDiam4.Text = ToDouble(btDiam4.Tag)
        btDiam5.Text = ToDouble(btDiam5.Tag)
        btDiam6.Text = ToDouble(btDiam6.Tag)

        ' Falls back to 40 % and 14 when nothing has been saved yet.
        PercCover = LoadSetting("Interface", "PercCover", 40)
        ' This assignment already runs txtPerc_TextChanged, which clamps and saves the value;
        ' DrawSample returns at once because Started is still False.
        txtPerc.Text = PercCover

        TreeDiameter = LoadSetting("Interface", "TreeDiameter", 14)
        txtDiam.Text = TreeDiameter

        lblError.Text = String.Empty

        ' The minimum height keeps the whole settings panel plus 200 px of preview visible.
        Me.MinimumSize = New Size(Me.MinimumSize.Width, Panel1.Height + 200)

        Me.Text = My.Resources.ToolCodeByTemplate

        chkHideTools.Text = My.Resources.InfoHideButtons
        chkTrasparent.Text = My.Resources.ButtonSetTrasparent
        btCode.Text = My.Resources.ButtonSelectPolygon

        radCircle.Text = My.Resources.ButtonCircleShape
        radRect.Text = My.Resources.ButtonRectShape
        lblRandomize.Text = My.Resources.ButtonRandomizeSize

        ' From here on, every control change redraws the preview; the call below draws the first
        ' one.
        Started = True

        DrawSample()
    End Sub

    Private Sub velmelinSetCoverByTemplate_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Skips the redraw while chkHideTools is changing the height.
        If SuspendRefresh Then Return
        DrawSample()
    End Sub

    Private Sub velmelinSetCoverByTemplate_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        ' Remembers the position for the next opening, but only while visible, so moves made
        ' during construction are not stored.
        If Me.Visible Then DichiarazioniGeoVIS.PositionSetCoverByTemplate = Me.Location
    End Sub

    Private Sub velmelinSetCoverByTemplate_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseHover
        Me.Focus()
    End Sub

    Private Sub velmelinSetCoverByTemplate_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        MainForm.ShArcMultiViewerMain.Focus()
    End Sub

    Private Sub chkHideTools_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHideTools.CheckedChanged
        ' Panel2 is anchored without Bottom while the height changes, so it keeps its size. In the
        ' expand branch, Bottom is added back only after the new height is set, so Panel2 then
        ' stretches with the form.
        SuspendRefresh = True
        If sender.Checked Then
            Panel1.Visible = False
            Panel2.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.MinimumSize = New Size(MinimumSize.Width, btCode.Top + btCode.Height + 40)
            ' Collapsed height ends 40 px below the polygon pick button.
            Me.Height = btCode.Top + btCode.Height + 40
        Else
            Panel1.Visible = True
            Panel2.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.MinimumSize = New Size(MinimumSize.Width, Panel1.Height + 220)

            ' Expanded height is the checkbox bottom plus the panel height plus fixed margins of
            ' 70 and 19 px.
            Me.Height = chkHideTools.Top + chkHideTools.Height + 70 + Panel1.Height + 19

            Panel2.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        End If
        SuspendRefresh = False
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////////////////// OPERAZIONI GRAFICHE
    Private Sub chkTrasparent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTrasparent.CheckedChanged
        If sender.Checked Then
            ' WindowsAlpha is a percentage written by tbTrasp_Scroll, for example 70 gives an
            ' opacity of 0.7.
            Me.Opacity = Int(LoadSetting("Interface", "WindowsAlpha", "70")) / 100
        Else
            Me.Opacity = 1
        End If
    End Sub

    '////////////////////////////////////////////////////////////////////////////////////////////////////////////////////// OPERAZIONE PRECISIONE
    Private Sub txtPerc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPerc.TextChanged
        ' Text that cannot be parsed becomes 50 %.
        Try
            PercCover = ToDouble(sender.text, 1)
        Catch ex As Exception
            PercCover = 50
        End Try

        ' Clamps the value to 1..100, so typing 150 gives 100.
        If PercCover < 1 Then
            PercCover = 1
        ElseIf PercCover > 100 Then
            PercCover = 100
        End If

        ' Writing back a clamped value raises this handler again. On that second pass the value is
        ' already in range, so the text does not change and the recursion stops.
        txtPerc.Text = PercCover
        SaveSetting("Interface", "PercCover", PercCover)

        ' The selection tool in velmelinModifyClass reads the percentage from this shared field.
        velmelinModifyClass.COVERDIAMcoverage = PercCover
        DrawSample()
    End Sub

    Private Sub btPercPreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPerc6.Click, btPerc5.Click, btPerc4.Click, btPerc3.Click, btPerc2.Click, btPerc1.Click
        ' Only sets the text; txtPerc_TextChanged does the clamping, saving and redrawing.
        PercCover = ToDouble(sender.tag)
        txtPerc.Text = PercCover
    End Sub

    Private Sub btPercDecInc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPercInc.Click, btPercDec.Click
        ' The button's Tag is added as is, so the decrement button's Tag must carry the minus
        ' sign; txtPerc_TextChanged clamps the result, for example 98 + 5 is stored as 100.
        PercCover = PercCover + ToDouble(sender.tag)
        txtPerc.Text = PercCover
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////// OPERAZIONE DIAMETRO
    Private Sub txtDiam_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiam.TextChanged
        ' Unparseable text, such as a half-typed number, leaves the previous diameter in place and
        ' skips the save and redraw.
        Try
            TreeDiameter = ToDouble(sender.text, 3)
        Catch ex As Exception
            Exit Sub
        End Try

        ' Only a lower bound is applied; the text box is rewritten only when the value was raised.
        If TreeDiameter < 0.01 Then
            TreeDiameter = 0.01
            txtDiam.Text = TreeDiameter
        End If
        SaveSetting("Interface", "TreeDiameter", TreeDiameter)

        ' The selection tool in velmelinModifyClass reads the diameter from this shared field.
        velmelinModifyClass.COVERDIAMdiameter = TreeDiameter
        DrawSample()
    End Sub

    Private Sub btDiamPreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDiam1.Click, btDiam2.Click, btDiam3.Click, btDiam4.Click, btDiam5.Click, btDiam6.Click
        ' Only sets the text; txtDiam_TextChanged saves the value and redraws.
        TreeDiameter = ToDouble(sender.tag)
        txtDiam.Text = TreeDiameter
    End Sub

    Private Sub btDiamDecInc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDiamDec.Click, btDiamInc.Click
        ' The Tag is added as a signed step; the lower bound is applied in txtDiam_TextChanged.
        TreeDiameter = TreeDiameter + ToDouble(sender.tag)
        txtDiam.Text = TreeDiameter
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////////// ANTEPRIMA | TASTO DI CAMPIONAMENTO
    Private Sub picPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPreview.Click
        ' Each click draws a new random layout with the same settings.
        DrawSample()
    End Sub

    Private Sub picPreview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPreview.DoubleClick
        ' Double-clicking the preview toggles the settings panel through
        ' chkHideTools_CheckedChanged.
        chkHideTools.Checked = Not chkHideTools.Checked
    End Sub

    Private Sub btCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCode.Click
        ' Checks and then unchecks the digitize-stop menu entry, then enables the colored outline
        ' function, before starting the pick.
        ToolMenuCheck("IACTdigitStop", True)
        ToolMenuCheck("IACTdigitStop", False)
        ExecuteFunction("MCMLcoloredOutline", "")

        MainForm.ShArcMF.TNLexecute("SET_CURSOR |" & DichiarazioniGeoVIS.Settings.DirSupport & "CodeByTemplate.cur|")
        ' Puts the viewer into interactive state 40002 with the cursor file from the support
        ' folder; FormClosed ends the pick with IACTdigitstop.
        MainForm.ShArcMF.TNLexecute("SET_INTERACT_STATE 40002")

        ' Clears any previous pick so a new polygon must be chosen.
        PolID = -1
        PolCODE = Nothing
    End Sub


    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////// OPERAZIONI CAMPIONAMENTO
    Private Sub sldRnd_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles sldRnd.MouseHover
        ' The randomize caption is shown only while the mouse is over the slider.
        lblRandomize.Visible = True
    End Sub

    Private Sub sldRnd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles sldRnd.MouseLeave
        lblRandomize.Visible = False
    End Sub

    Private Sub sldRnd_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles sldRnd.Scroll
        ' The slider value is the size tolerance used by DrawSample, so it redraws.
        DrawSample()
    End Sub

    Private Sub radRect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radRect.CheckedChanged
        DrawSample()
    End Sub

    Private Sub radCircle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radCircle.CheckedChanged
        DrawSample()
    End Sub


    Private Sub tbTrasp_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbTrasp.MouseDown
        ' The "Test" Tag marks a drag in progress; tbTrasp_Scroll changes opacity live only while
        ' it is set.
        tbTrasp.Tag = "Test"
        ' The live preview applies only while fixed transparency is off; otherwise the opacity set
        ' from the saved alpha stays.
        If chkTrasparent.Checked = False Then Me.Opacity = tbTrasp.Value / 100
    End Sub
    Private Sub tbTrasp_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbTrasp.MouseUp
        tbTrasp.Tag = String.Empty
        ' When the drag ends, full opacity returns unless fixed transparency is on.
        If chkTrasparent.Checked = False Then Me.Opacity = 1
    End Sub

    Private Sub tbTrasp_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTrasp.Scroll
        Dim me2 As Cursor

        me2 = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        If tbTrasp.Tag = "Test" Then Me.Opacity = tbTrasp.Value / 100
        ' Saves the alpha on every step; chkTrasparent_CheckedChanged reads it back.
        SaveSetting("Interface", "WindowsAlpha", tbTrasp.Value)

        Cursor.Current = me2
    End Sub

    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////// FASE DI DEFINIZIONE


    Public Function DrawSample() As Boolean
        ' Does nothing until Load has set Started.
        If Not (Started) Then Return Nothing


        ' Reads the viewer's scale denominator. When the web map interface is open, the value is
        ' converted with RealDistance_FromMercator at the view's center Y, because Mercator scale
        ' depends on latitude.
        Dim MappaScalatura As Single = Val(MainForm.ShArcMF.TNLrequest("ZOOM_CURRSCALE"))
        If MainForm.ShArcMF.TNLrequest("GOOGLE_INTERFACE_ISOPEN") = "1" Then MappaScalatura = RealDistance_FromMercator(MappaScalatura, MainForm.ShArcMultiViewerMain.ActiveView.Extents.CenterY)
        If MappaScalatura <= 0 Then MsgBox(My.Resources.ErrorImpossibleToCalculateMapScale, MsgBoxStyle.Exclamation) : Return Nothing

        ' Stores the inverse, so dividing by MappaScalatura below multiplies by the scale
        ' denominator.
        MappaScalatura = 1 / MappaScalatura


        ' Raises the shared fields to 1 without touching the text boxes.
        If TreeDiameter < 1 Then TreeDiameter = 1
        If PercCover < 1 Then PercCover = 1

        '/////////////////////////////////////// STATISTICHE ALBERO
        Dim CellSize As Single = 0.00035277777777777776 / MappaScalatura
        CellSize = CellSize * 0.8
        ' Tree diameter in cell units, rounded to the nearest whole number. For example, CellSize
        ' 4 and diameter 14 give 3.5 + 0.5, which is 4 units, and AreaUnitaQuad is then (4/2)²π ≈
        ' 12.57.
        Dim NumQuadsAlbero As Integer = 0.5 + TreeDiameter / CellSize
        Dim AreaUnitaQuad As Single = ((NumQuadsAlbero / 2) ^ 2) * Math.PI

        '/////////////////////////////////////// STATISTICHE FINESTRA DI ANTEPRIMA
        Dim NumQuadWidth As Integer
        Dim NumQuadHeight As Integer

        Dim AreaGruppoPixel As Integer

        Dim bmp As Bitmap

        Dim g As Drawing.Graphics

        Dim RectCanvas As Rectangle
        Dim RectGrid As Rectangle
        Dim RectGroup As Rectangle

        Dim Q(1, 1) As Rectangle

        Dim j As Integer
        Dim i As Integer

        '/////////////////////////////////////// DETERMINA DIMENZIONE DEI QUADRATI 'NumQuadAlbero' IN PIXEL
        Dim PassoRicerca As Single
        Dim CercaMezziBlocchi As Boolean = False

        Dim NumeroAutoincrement As Integer


        RectCanvas.Size = New Size(picPreview.Width, picPreview.Height)

        ' Search loop: each grid cell is NumQuadsAlbero × PassoRicerca pixels wide. The step
        ' starts at 2 and shrinks by 0.1 down to 1.0 until the needed tree count fits one tree per
        ' cell. If even 1.0 fails, the search restarts at 2 counting each tree as a square block
        ' of NumQuadsAlbero² pixels.
        PassoRicerca = 2
        Do
            RectGroup.Size = New Size(NumQuadsAlbero * PassoRicerca, NumQuadsAlbero * PassoRicerca)

            If RectGroup.Width < 1 Then RectGroup.Width = 1
            If RectGroup.Height < 1 Then RectGroup.Height = 1

            If RectGroup.Width > RectCanvas.Width Then RectGroup.Width = RectCanvas.Width
            If RectGroup.Height > RectCanvas.Height Then RectGroup.Height = RectCanvas.Height

            ' Whole cells only. For example, on a 200×150 canvas with 4-unit trees and step 1.0,
            ' cells are 4×4, giving 50×37 = 1850 cells and a 200×148 grid.
            NumQuadWidth = Int(RectCanvas.Width / RectGroup.Width)
            NumQuadHeight = Int(RectCanvas.Height / RectGroup.Height)

            If NumQuadWidth < 1 Then NumQuadWidth = 1
            If NumQuadHeight < 1 Then NumQuadHeight = 1

            RectGrid.Size = New Size(NumQuadWidth * RectGroup.Width, NumQuadHeight * RectGroup.Height)

            ' Centers the grid; in the example above, it sits at (0, 1).
            RectGrid.Location = New Point((RectCanvas.Width - RectGrid.Width) / 2, (RectCanvas.Height - RectGrid.Height) / 2)

            AreaGruppoPixel = RectGrid.Width * RectGrid.Height

            If CercaMezziBlocchi Then
                ' Square mode counts trees by NumQuadsAlbero², which is larger than the circle
                ' area, so fewer trees are needed.
                NumeroAutoincrement = Int(0.5 + AreaGruppoPixel * PercCover / (100 * NumQuadsAlbero * NumQuadsAlbero))
            Else
                ' Needed trees = covered pixels / tree area, rounded. In the example, 29600 × 40 /
                ' (100 × 12.57) ≈ 942, which is at most 1850, so the loop stops.
                NumeroAutoincrement = Int(0.5 + AreaGruppoPixel * PercCover / (100 * AreaUnitaQuad))
            End If

            If NumeroAutoincrement < 1 Then NumeroAutoincrement = 1

            If NumeroAutoincrement <= 1 * NumQuadWidth * NumQuadHeight Then
                Exit Do
            Else
                If PassoRicerca >= 1.1 Then
                    ' Rounding to one decimal stops 0.1 steps from drifting, so the step reaches
                    ' exactly 1.0 and the >= 1.1 test then ends the shrinking.
                    PassoRicerca = Math.Round(PassoRicerca - 0.1, 1)

                Else
                    If CercaMezziBlocchi Then
                        MsgBox(My.Resources.ErrorTreesImpossibleToDisplay)
                        ' Gives up. txtDiam.Tag holds the last percentage that drew a preview, and
                        ' writing it back runs txtPerc_TextChanged and redraws with it.
                        txtPerc.Text = txtDiam.Tag
                        Exit Function
                    End If

                    PassoRicerca = 2
                    CercaMezziBlocchi = True
                End If

            End If
        Loop

        '//////////////////////////////////////////////////////////////////////////////////// GENERAZIONE BITMAP
        bmp = New Bitmap(picPreview.Width, picPreview.Height)
        g = Drawing.Graphics.FromImage(bmp)

        Dim brush1 As SolidBrush = New SolidBrush(Color.DarkGreen)
        Dim brush2 As SolidBrush = New SolidBrush(Color.LightGreen)
        ' Dark brushes mark trees inside the size tolerance and light brushes mark those outside
        ' it; rectangle mode uses gray shades instead of greens.
        If radRect.Checked Then
            brush1.Dispose()
            brush2.Dispose()
            brush1 = New SolidBrush(Color.DarkSlateGray)
            brush2 = New SolidBrush(Color.LightSlateGray)
        End If


        '//////////////////////////////////////////////////////////////////////////////////////// NON SONO TOLLERATI TANTISSIMI BLOCCHI
        If NumeroAutoincrement > 10000 Then
            g.FillRectangle(Brushes.Red, RectGrid)
            lblError.Text = My.Resources.ErrorTreesTooManyTrees & " (" & NumeroAutoincrement.ToString & ")"

            g.Dispose()
            brush1.Dispose()
            brush2.Dispose()
            ' Swaps the new bitmap in before disposing the old one, so the PictureBox never shows
            ' a disposed image.
            Dim PrevImage As Image = picPreview.Image
            picPreview.Image = bmp
            If PrevImage IsNot Nothing Then PrevImage.Dispose()
            Exit Function
        End If

        '//////////////////////////////////////////////////////////////////////////////////////////////////////////////// QUADRETTATURA
        ReDim Q(NumQuadWidth, NumQuadHeight)

        For i = 1 To NumQuadWidth
            For j = 1 To NumQuadHeight
                Q(i, j).Size = New Size(RectGroup.Width, RectGroup.Height)
                Q(i, j).Location = New Point(RectGrid.Left + (i - 1) * RectGroup.Width, RectGrid.Top + (j - 1) * RectGroup.Height)
            Next j
        Next i

        '///////////////////////////////////////////////////////////////////////////////////////////////////////////////// RETTANGOLO CONTENITORE
        g.DrawRectangle(Pens.DarkGreen, RectGrid)

        '///////////////////////////////////////////////////////////////////////////////////////////////////////////////////////// COLORAZIONE
        Dim CoperturaPrecedente As Double = 0

        Dim CelleDisponibili As Collection = New Collection
        Dim Key As Long
        For i = 1 To NumQuadWidth
            For j = 1 To NumQuadHeight
                Key = (1000000 * i) + j
                CelleDisponibili.Add(Key, Key, Nothing, Nothing)
            Next j
        Next i

        ' Seeds from the current second, so each redraw gives a different layout.
        Randomize(Now.Second)

        ' The local Rnd is the size tolerance as a fraction (slider 30 gives 0.3); random numbers
        ' come from the fully qualified Microsoft.VisualBasic.Rnd().
        Dim Rnd As Single = sldRnd.Value / 100


        '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////// CICLO
        Dim Processing As Long

        Dim RndW As Integer
        Dim RndH As Integer

        Dim FillTreeH As Integer
        Dim FillTreeW As Integer

        Dim TreeW As Integer
        Dim TreeH As Integer

        Dim Quad As Rectangle

        Dim l As Integer = 0

        Dim CalcolaArea As Double

        ' Pixels still to cover.
        CalcolaArea = AreaGruppoPixel * PercCover / 100 - CoperturaPrecedente


        ' Stops when the target is reached or every cell has one tree.
        Do While CalcolaArea > 0 And CelleDisponibili.Count > 0

            l = l + 1

            '/////////////////////////////////////////////////////////////////////// DETERMINO QUADRANTE
            Processing = Int(CelleDisponibili.Count * Microsoft.VisualBasic.Rnd())
            Processing = Processing + 1
            Key = CelleDisponibili(Processing)

            RndW = Int(Key / 1000000)
            RndH = Key Mod 1000000

            Quad = Q(RndW, RndH)


            If CercaMezziBlocchi Then
                TreeW = NumQuadsAlbero
                TreeH = TreeW


                ' Random offset that keeps the tree inside the cell when it is smaller than the
                ' cell.
                FillTreeW = Quad.Left + Int((Quad.Width - TreeW) * Microsoft.VisualBasic.Rnd())
                FillTreeH = Quad.Top + Int((Quad.Height - TreeH) * Microsoft.VisualBasic.Rnd())

                CoperturaPrecedente = CoperturaPrecedente + (TreeW * TreeH)
                g.FillRectangle(brush1, FillTreeW, FillTreeH, TreeW, TreeH)


            Else
                ' The last tree: when the remaining area fits in one tree at the largest allowed
                ' size, the tree is sized to that remainder. For example, 20 px² left gives
                ' Int(2·√(20/π)) + 1 = 6.
                If radCircle.Checked And CalcolaArea <= ((NumQuadsAlbero * (1 + Rnd)) / 2) ^ 2 * Math.PI Then
                    TreeW = Int(Math.Sqrt(CalcolaArea / Math.PI) * 2) + 1
                    TreeH = TreeW


                    FillTreeW = Quad.Left + Int((Quad.Width - TreeW) * Microsoft.VisualBasic.Rnd())
                    FillTreeH = Quad.Top + Int((Quad.Height - TreeH) * Microsoft.VisualBasic.Rnd())


                    CoperturaPrecedente = CoperturaPrecedente + Math.PI * (TreeW / 2) ^ 2

                    ' A final tree outside the band NumQuadsAlbero × (1 ± tolerance) is drawn in
                    ' the light brush, so the deviation is visible.
                    If TreeW < NumQuadsAlbero * (1 - Rnd) Or TreeW > NumQuadsAlbero * (1 + Rnd) Then
                        g.FillEllipse(brush2, FillTreeW, FillTreeH, TreeW, TreeH)
                    Else
                        g.FillEllipse(brush1, FillTreeW, FillTreeH, TreeW, TreeH)
                    End If

                ElseIf radRect.Checked And CalcolaArea <= (NumQuadsAlbero * (1 + Rnd)) ^ 2 Then
                    ' Square counterpart: side is Int(√remaining) + 1.
                    TreeW = Int(Math.Sqrt(CalcolaArea)) + 1
                    TreeH = TreeW

                    FillTreeW = Quad.Left + Int((Quad.Width - TreeW) * Microsoft.VisualBasic.Rnd())
                    FillTreeH = Quad.Top + Int((Quad.Height - TreeH) * Microsoft.VisualBasic.Rnd())

                    CoperturaPrecedente = CoperturaPrecedente + (TreeW * TreeH)

                    If TreeW < NumQuadsAlbero * (1 - Rnd) Or TreeW > NumQuadsAlbero * (1 + Rnd) Then
                        g.FillRectangle(brush2, FillTreeW, FillTreeH, TreeW, TreeH)
                    Else
                        g.FillRectangle(brush1, FillTreeW, FillTreeH, TreeW, TreeH)
                    End If

                Else
                    ' When only one tree is needed, it is drawn at the standard size.
                    Select Case NumeroAutoincrement
                        Case 1
                            If radCircle.Checked Then
                                TreeW = NumQuadsAlbero
                                TreeH = TreeW

                                FillTreeW = Quad.Left + Int((Quad.Width - TreeW) * Microsoft.VisualBasic.Rnd())
                                FillTreeH = Quad.Top + Int((Quad.Height - TreeH) * Microsoft.VisualBasic.Rnd())

                                CoperturaPrecedente = CoperturaPrecedente + Math.PI * (TreeW / 2) ^ 2
                                g.FillEllipse(brush1, FillTreeW, FillTreeH, TreeW, TreeH)
                            Else
                                ' The square side is about √ of the circle area, so both shapes
                                ' cover the same area.
                                TreeW = Int(Math.Sqrt(AreaUnitaQuad)) + 1
                                TreeH = TreeW

                                FillTreeW = Quad.Left + Int((Quad.Width - TreeW) * Microsoft.VisualBasic.Rnd())
                                FillTreeH = Quad.Top + Int((Quad.Height - TreeH) * Microsoft.VisualBasic.Rnd())

                                CoperturaPrecedente = CoperturaPrecedente + (TreeW * TreeH)
                                g.FillRectangle(brush1, FillTreeW, FillTreeH, TreeW, TreeH)
                            End If

                        Case Else
                            If radCircle.Checked Then
                                ' l counts the trees placed so far. When the remaining area
                                ' divided by l is below one tree's area, trees grow by up to
                                ' tolerance × NumQuadsAlbero; otherwise they shrink by up to that
                                ' much. The Double result is rounded into an Integer.
                                If CalcolaArea / l < AreaUnitaQuad Then
                                    TreeW = NumQuadsAlbero + (Microsoft.VisualBasic.Rnd() * (Rnd * NumQuadsAlbero))
                                Else
                                    TreeW = NumQuadsAlbero - (Microsoft.VisualBasic.Rnd() * (Rnd * NumQuadsAlbero))
                                End If
                                TreeH = TreeW

                                FillTreeW = Quad.Left + Int((Quad.Width - TreeW) * Microsoft.VisualBasic.Rnd())
                                FillTreeH = Quad.Top + Int((Quad.Height - TreeH) * Microsoft.VisualBasic.Rnd())

                                CoperturaPrecedente = CoperturaPrecedente + Math.PI * (TreeW / 2) ^ 2
                                g.FillEllipse(brush1, FillTreeW, FillTreeH, TreeW, TreeH)

                            Else
                                TreeW = Int(Math.Sqrt(AreaUnitaQuad)) + 1
                                ' Width and height vary independently, so rectangles need not be
                                ' square.
                                If CalcolaArea / l < AreaUnitaQuad Then
                                    TreeW = TreeW + (Microsoft.VisualBasic.Rnd() * (Rnd * NumQuadsAlbero))
                                Else
                                    TreeW = TreeW - (Microsoft.VisualBasic.Rnd() * (Rnd * NumQuadsAlbero))
                                End If
                                TreeH = Int(Math.Sqrt(AreaUnitaQuad)) + 1
                                If CalcolaArea / l < AreaUnitaQuad Then
                                    TreeH = TreeH + (Microsoft.VisualBasic.Rnd() * (Rnd * NumQuadsAlbero))
                                Else
                                    TreeH = TreeH - (Microsoft.VisualBasic.Rnd() * (Rnd * NumQuadsAlbero))
                                End If

                                FillTreeW = Quad.Left + Int((Quad.Width - TreeW) * Microsoft.VisualBasic.Rnd())
                                FillTreeH = Quad.Top + Int((Quad.Height - TreeH) * Microsoft.VisualBasic.Rnd())

                                CoperturaPrecedente = CoperturaPrecedente + (TreeW * TreeH)
                                g.FillRectangle(brush1, FillTreeW, FillTreeH, TreeW, TreeH)
                            End If
                    End Select
                End If

            End If

            ' The covered area is the sum of drawn tree areas, not counted pixels.
            CalcolaArea = AreaGruppoPixel * PercCover / 100 - CoperturaPrecedente

            ' Removes the used cell by its string key, so each cell gets at most one tree.
            CelleDisponibili.Remove(CStr(Key))
        Loop


        If CercaMezziBlocchi Then
            ' Shows the cover actually reached. The "%" format multiplies by 100, so 0.42 is shown
            ' as 42.0 %, which can differ from the target because tree sizes are rounded.
            lblError.Text = Format((CoperturaPrecedente / AreaGruppoPixel), "#.0 % ") & My.Resources.InfoTruePercentage
        Else
            lblError.Text = Format((CoperturaPrecedente / AreaGruppoPixel), "#.0 % ") & My.Resources.InfoTruePercentage
        End If

        g.Dispose()
        brush1.Dispose()
        brush2.Dispose()
        Dim OldPreview As Image = picPreview.Image
        picPreview.Image = bmp
        If OldPreview IsNot Nothing Then OldPreview.Dispose()

        txtDiam.Tag = PercCover
    End Function


End Class
