Option Compare Text
Option Explicit On
Imports BralaRo.GeoVIS
Imports BralaRo.GeoVISpro


Public Class madThemesManager

    Private RGBcombLOCAL As String  'Rappresenta l'attuale Combine Rgb Themes usata nella vista attiva, presente solo se tale vista contiene stato combine (!!)
    ''' <summary>
    ''' True while rows are checked or unchecked from code. ResetInterfaccia and
    ''' listThemes_ItemChecked both return at once while it is set.
    ''' </summary>
    Private StatusChecking As Boolean  'Dice se la lista ha cambiato stato e quindi gli eventi devono essere meno attivi
    Private StatusFocuse As Boolean  'Attivo per poter recuperare 1 solo volta gli eventi di check

    Private Sub madThemesManager_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CInt(Me.Handle))
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub
    Private Sub madThemesManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The owner set here with the window handle is reset in FormClosed with the same handle.
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CInt(Me.Handle))
        Me.Location = PositionWinThemes  'Posizione della finestra
        ' True also sets the titles and view buttons, which later calls from
        ' radView_CheckedChanged leave alone.
        ResetInterfaccia(ActiveViewIndex, True)   'Impostazione iniziale dei pulsanti e dei componenti interni
    End Sub
    Private Sub madThemesManager_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        ' The position is stored only while the form is visible, so moves while it is hidden do
        ' not overwrite the saved location.
        If Me.Visible Then PositionWinThemes = Me.Location   'Memorizza nuova posizione
    End Sub
    Private Sub madThemesManager_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        MainForm.Focus()   'Mi serve per lasciare il focus alternativamente ora al Main Form, ora al madInterfaceTools (lasciato in vista)
    End Sub

    ''' <summary>
    ''' Rebuilds the list for view CurViewIndex (0 to 3): main, samples and extra layers first, then
    ''' the distinct RGB combinations, then reference and raster themes. With ResetButtonAndText
    ''' True it also relabels the form and the view buttons for the current split mode and checks
    ''' the button for CurViewIndex.
    ''' </summary>
    Public Sub ResetInterfaccia(ByVal CurViewIndex As Integer, Optional ByVal ResetButtonAndText As Boolean = True)
        Dim i, nt As Integer  'Contatore di temi
        Dim num_items As Integer  'Numero di elementi presenti in Temi e RGB
        Dim Nome, Dettagli, infoPath As String  'Nome/Descrizione dettagliata/Percorso
        Dim item, sottoitem As ListViewItem  'Sottoitems della ListView (Nome/Descrizione/Percorso)
        Dim localitem As ListViewItem
        Dim ListRGB() As String  'Indica le combinazioni attive
        Dim StatusAddCombiRGB As Boolean  'Serve per localizzare nella lista dei combinati attivi se c'è aggiunta o no
        Dim CombRGBtemp As String  'Variabile usata per registrare temporaneamente la Tring Combine Rgb Themes
        Dim ThemeName As String  'Identificativo della riga informazioni
        Dim InfoType As String  'Tipo di informazione
        Dim FeatType As DichiarazioniGeoVIS.FeatureType  'Tipo di feature
        Dim Linked As Boolean  'Se Layer Referenza, indica se visibile
        Dim counter As Long  'Conta gli elementi grafici (punti/archi/poligoni/raster/..)

        ' While rows are being changed from code no rebuild happens, because a rebuild would clear
        ' the rows ItemChecked is still walking.
        If Me.StatusChecking = True Then
            Exit Sub
        End If

        'Ri_testo i bottoni
        If ResetButtonAndText = True Then
            Me.Text = My.Resources.ToolMadCatThemesManager
            btExit.Text = My.Resources.ButtonClose
            chkTrasparent.Text = My.Resources.ButtonSetTrasparent
        End If

        If ResetButtonAndText = True Then
            ' Only the buttons for the panes of the current split mode are shown: one for a single
            ' view, two for either split, four for both.
            Select Case MainForm.ShArcMultiViewerMain.ViewMode
                Case MultiViewerMode.SingleView
                    radView0.Text = My.Resources.ButtonViewSingle
                    radView0.Visible = True
                    radView1.Visible = False
                    radView2.Visible = False
                    radView3.Visible = False
                Case MultiViewerMode.SplitVertical
                    radView0.Text = My.Resources.ButtonViewUPPER
                    radView2.Text = My.Resources.ButtonViewLOWER
                    radView0.Visible = True
                    radView1.Visible = False
                    radView2.Visible = True
                    radView3.Visible = False
                Case MultiViewerMode.SplitHorizontal
                    radView0.Text = My.Resources.ButtonViewLEFT
                    radView1.Text = My.Resources.ButtonViewRIGHT
                    radView0.Visible = True
                    radView1.Visible = True
                    radView2.Visible = False
                    radView3.Visible = False
                Case MultiViewerMode.SplitBoth
                    radView0.Text = My.Resources.ButtonViewUL
                    radView1.Text = My.Resources.ButtonViewUR
                    radView2.Text = My.Resources.ButtonViewLL
                    radView3.Text = My.Resources.ButtonViewLR
                    radView0.Visible = True
                    radView1.Visible = True
                    radView2.Visible = True
                    radView3.Visible = True
            End Select

            'Radio button vista corrente
            Select Case CurViewIndex
                Case 0
                    ' Setting Checked raises radView_CheckedChanged when it changes the selection.
                    ' That handler activates the view and rebuilds the list with
                    ' ResetButtonAndText False, so it does not come back here.
                    radView0.Checked = True
                Case 1
                    radView1.Checked = True
                Case 2
                    radView2.Checked = True
                Case 3
                    radView3.Checked = True
            End Select
        End If


        'Riempio la lista dei temi (non la rivedo ad ogni giro in tal senso)
        Me.listThemes.Visible = False
        ' Columns are rebuilt on every call in a fixed order: 0 name, 1 type, 2 details, 3 path.
        ' ItemChecked reads the type from SubItems(1) and the RGB combination string from
        ' SubItems(3), so this order must not change.
        listThemes.Items.Clear()  'Resetta
        listThemes.Columns.Clear()  'Resetta
        listThemes.Columns.Add("Name")  'colonna campi
        listThemes.Columns.Add("Type")  'colonna alias DB
        listThemes.Columns.Add("Details")  'colonna descrizione tema
        listThemes.Columns.Add("Last load/save path")  'colonna path

        'Per temi speciali (tematismo principale e tematismo Samples)
        'Tematismo principale
        ThemeName = DichiarazioniGeoVIS.Settings.LayerMain() : InfoType = My.Resources.InfoPOLYGONS : Dettagli = Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.MainLayer) & " objects" : infoPath = DichiarazioniGeoVIS.Settings.GeneralThemes.Item(DichiarazioniGeoVIS.Settings.LayerMain()).Path
        sottoitem = listThemes.Items.Add(ThemeName)   'aggiunta del componente principale in modo speciale
        If MainForm.ShArcMultiViewerMain(CurViewIndex)(DichiarazioniGeoVIS.Settings.LayerMain()).InternalObjects.PolygonsVisible = True Then
            sottoitem.Checked = True
        End If
        sottoitem.SubItems.Add(InfoType)
        sottoitem.SubItems.Add(Dettagli)
        sottoitem.SubItems.Add(infoPath)
        ' An empty main layer is still listed and can be checked. The grey colour only marks that
        ' it has no polygons.
        If Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.MainLayer) = 0 Then sottoitem.ForeColor = Color.Gray

        'Tematismo di Samples
        ThemeName = DichiarazioniGeoVIS.Settings.LayerSamples() : InfoType = My.Resources.InfoPOLYGONS : Dettagli = Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.SamplesLayer) & " objects" : infoPath = DichiarazioniGeoVIS.Settings.GeneralThemes.Item(DichiarazioniGeoVIS.Settings.LayerSamples()).Path
        sottoitem = listThemes.Items.Add(ThemeName)   'aggiunta del componente principale in modo speciale
        If MainForm.ShArcMultiViewerMain(CurViewIndex)(DichiarazioniGeoVIS.Settings.LayerSamples()).InternalObjects.PolygonsVisible = True Then
            sottoitem.Checked = True
        End If
        sottoitem.SubItems.Add(InfoType)
        sottoitem.SubItems.Add(Dettagli)
        sottoitem.SubItems.Add(infoPath)
        If Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.SamplesLayer) = 0 Then sottoitem.ForeColor = Color.Gray

        'Tematismo Extra Polygons
        ThemeName = DichiarazioniGeoVIS.Settings.LayerExtra() : InfoType = My.Resources.InfoPOLYGONS : Dettagli = Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.ExtraLayer) & " objects" : infoPath = DichiarazioniGeoVIS.Settings.GeneralThemes.Item(DichiarazioniGeoVIS.Settings.LayerExtra()).Path
        sottoitem = listThemes.Items.Add(ThemeName)   'aggiunta del componente principale in modo speciale
        If MainForm.ShArcMultiViewerMain(CurViewIndex)(DichiarazioniGeoVIS.Settings.LayerExtra()).InternalObjects.PolygonsVisible = True Then
            sottoitem.Checked = True
        End If
        sottoitem.SubItems.Add(InfoType)
        sottoitem.SubItems.Add(Dettagli)
        sottoitem.SubItems.Add(infoPath)
        If Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.ExtraLayer) = 0 Then sottoitem.ForeColor = Color.Gray

        'Tematismo Extra Points
        If Theme.ThemeNumPoints(DichiarazioniGeoVIS.ThemeType.ExtraLayer) > 0 Then
            ThemeName = DichiarazioniGeoVIS.Settings.LayerExtra() : InfoType = My.Resources.InfoPOINTS : Dettagli = Theme.ThemeNumPoints(DichiarazioniGeoVIS.ThemeType.ExtraLayer) & " objects" : infoPath = ""
            sottoitem = listThemes.Items.Add(ThemeName)   'aggiunta del componente principale in modo speciale
            If MainForm.ShArcMultiViewerMain(CurViewIndex)(DichiarazioniGeoVIS.Settings.LayerExtra()).InternalObjects.PointsVisible = True Then
                sottoitem.Checked = True
            End If
            sottoitem.SubItems.Add(InfoType)
            sottoitem.SubItems.Add(Dettagli)
            sottoitem.SubItems.Add(infoPath)
            If Theme.ThemeNumPoints(DichiarazioniGeoVIS.ThemeType.ExtraLayer) = 0 Then sottoitem.ForeColor = Color.Gray
        End If




        'TEMATISMI GENERALI SENZA SOTTOCOMPONENTI


        'Combinazioni con Rgb... (Aggiunta voce speciale in lista)
        'Ciclo dei test per scoprire le combinazioni diverse giù in essere
        num_items = 0 : ReDim ListRGB(num_items)
        ' Collects the distinct RGB combination strings of views 0 to 3. ListRGB is filled from
        ' index 1, and slot 0 stays empty. Example: if views 0 and 2 use combination X and view 1
        ' uses Y, the rows are "RGB Combination 1" (X) and "RGB Combination 2" (Y). The number
        ' follows the first view that uses a combination.
        For i = 0 To 3
            CombRGBtemp = Trim(Servizio.GetRGBcombination(i))
            If CombRGBtemp <> "" Then
                StatusAddCombiRGB = False  'Inizializza stato aggiunta
                For nt = 1 To num_items  'Controllo ogni volta che non ci sia già (anche postici valore "" vuoto)
                    ' Option Compare Text makes this comparison case-insensitive, so strings that
                    ' differ only in case count as one combination.
                    If CombRGBtemp = ListRGB(nt) Then StatusAddCombiRGB = True
                Next
                If StatusAddCombiRGB = False Then  'Aggiunta le combinazioni giù non said prima
                    num_items += 1 : ReDim Preserve ListRGB(num_items)
                    ListRGB(num_items) = CombRGBtemp
                    ' The combination string goes into the path column. ItemChecked passes it back
                    ' as ImageCombineRgbThemesParams when the row is checked.
                    ThemeName = "RGB Combination " & num_items : InfoType = "RGB" : Dettagli = "" : infoPath = CombRGBtemp
                    sottoitem = listThemes.Items.Add(ThemeName)
                    sottoitem.SubItems.Add(InfoType)
                    sottoitem.SubItems.Add(Dettagli)
                    sottoitem.SubItems.Add(infoPath)
                End If
            End If
        Next
        'Flagga il corrente combine se presente
        CombRGBtemp = Trim(Servizio.GetRGBcombination(CurViewIndex))
        ' Only the row holding the active view's combination is checked. With no combination on
        ' this view, every RGB row stays unchecked.
        If CombRGBtemp <> "" Then
            StatusChecking = True
            For Each localitem In listThemes.Items
                If localitem.SubItems(1).Text = "RGB" Then
                    If localitem.SubItems(3).Text = CombRGBtemp Then
                        localitem.Checked = True
                    Else
                        localitem.Checked = False
                    End If
                End If
            Next
            StatusChecking = False
        End If

        'Scorre i vari temi
        For i = 1 To DichiarazioniGeoVIS.Settings.GeneralThemes.CountThemes(True, True, True, True)  'Conto anche i vari temi oltre a quello principale/Samples
            Select Case Settings.GeneralThemes.Item(i).ThemeType
                Case BralaRo.GeoVISpro.ThemeType.ReferenceLayer   'Layer o strato di referenza (Ingloba linee e punti)
                    ThemeName = DichiarazioniGeoVIS.Settings.GeneralThemes.Item(i).InternalName
                    Linked = False  'Serve per sapere se visualizzato o no
                    'Punti ===============
                    Select Case Theme.ThemeGetFeatureType(ThemeName)
                        Case DichiarazioniGeoVIS.FeatureType.Points
                            InfoType = My.Resources.InfoPOINTS
                            counter = Theme.ThemeNumPoints(DichiarazioniGeoVIS.ThemeType.ReferenceLayer, ThemeName)
                            If MainForm.ShArcMultiViewerMain(CurViewIndex)(ThemeName).InternalObjects.PointsVisible = True Then
                                Linked = True
                            End If
                            'Archi ===============
                        Case DichiarazioniGeoVIS.FeatureType.Arcs
                            InfoType = My.Resources.InfoARCS
                            counter = Theme.ThemeNumArcs(DichiarazioniGeoVIS.ThemeType.ReferenceLayer, ThemeName)
                            If MainForm.ShArcMultiViewerMain(CurViewIndex)(ThemeName).InternalObjects.ArcsVisible = True Then
                                Linked = True
                            End If
                            'Polygons ===============
                        Case DichiarazioniGeoVIS.FeatureType.Polygons
                            InfoType = My.Resources.InfoPOLYGONS
                            counter = Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.ReferenceLayer, ThemeName)
                            If MainForm.ShArcMultiViewerMain(CurViewIndex)(ThemeName).InternalObjects.PolygonsVisible = True Then
                                Linked = True
                            End If
                        Case Else
                            InfoType = My.Resources.InfoUNDEFINED
                            counter = 0
                    End Select
                    Dettagli = counter & " objects" : infoPath = DichiarazioniGeoVIS.Settings.GeneralThemes.Item(i).Path
                    sottoitem = listThemes.Items.Add(ThemeName)  'Aggiunta Layer di referenza
                    'Visibilità
                    sottoitem.Checked = False
                    ' A reference layer with no objects is never shown checked, even if its
                    ' component is visible, and is greyed.
                    If counter > 0 Then
                        If Linked Then sottoitem.Checked = True
                    Else
                        sottoitem.ForeColor = Color.Gray
                    End If
                    sottoitem.SubItems.Add(InfoType)
                    sottoitem.SubItems.Add(Dettagli)
                    sottoitem.SubItems.Add(infoPath)
                Case BralaRo.GeoVISpro.ThemeType.AttributeLayer  'Layer o strato con Attributi (sistema BRALARO)
                    'Aggiunto come tema nel comparto classico...
                Case BralaRo.GeoVISpro.ThemeType.RasterLayer     'Layer o strato Raster (sistema BRALARO)
                    ThemeName = DichiarazioniGeoVIS.Settings.GeneralThemes.Item(i).InternalName
                    InfoType = DichiarazioniGeoVIS.Settings.GeneralThemes.Item(i).ThemeTypeAsString
                    Dettagli = DichiarazioniGeoVIS.Settings.GeneralThemes.Item(i).ShortName
                    ' Example: short name S with date reference D shows as "S (D)".
                    If DichiarazioniGeoVIS.Settings.GeneralThemes.Item(i).DateReference <> String.Empty Then
                        Dettagli = Dettagli & " (" & DichiarazioniGeoVIS.Settings.GeneralThemes.Item(i).DateReference & ")"
                    End If
                    infoPath = DichiarazioniGeoVIS.Settings.GeneralThemes.Item(i).Path
                    sottoitem = listThemes.Items.Add(ThemeName)  'Aggiunta Layer Raster
                    'Senza RGB aggiungo i Raster presenti in vista
                    CombRGBtemp = Trim(Servizio.GetRGBcombination(CurViewIndex))
                    'abilita visualizzazione solo se componente contentuto isomorfo/visualizzato e senza combinazione utente...
                    If CombRGBtemp = "" And Servizio.ComponentGetVisibility(CurViewIndex, ThemeName, DichiarazioniGeoVIS.VisibilityCompTypeGet.Raster) = True Then
                        ' StatusChecking is raised around the check so ItemChecked does not
                        ' re-apply raster visibility while the list is built.
                        StatusChecking = True
                        sottoitem.Checked = True
                        StatusChecking = False
                    Else
                        ' Pipes around the name keep one raster from matching inside another:
                        ' searching "|R1|" does not match "|R10|". The "(*) " prefix marks rasters
                        ' used by the current combination and is stripped again in ItemChecked.
                        If InStr(CombRGBtemp, "|" & ThemeName & "|", CompareMethod.Text) > 0 Then
                            InfoType = "(*) " & InfoType
                        End If
                    End If
                    sottoitem.SubItems.Add(InfoType)
                    sottoitem.SubItems.Add(Dettagli)
                    sottoitem.SubItems.Add(infoPath)
                Case BralaRo.GeoVISpro.ThemeType.RasterDEMLayer  'Layer o strato Raster DEM
                    ThemeName = DichiarazioniGeoVIS.Settings.GeneralThemes.Item(i).InternalName
                    InfoType = DichiarazioniGeoVIS.Settings.GeneralThemes.Item(i).ThemeTypeAsString
                    Dettagli = DichiarazioniGeoVIS.Settings.GeneralThemes.Item(i).ShortName
                    If DichiarazioniGeoVIS.Settings.GeneralThemes.Item(i).DateReference <> String.Empty Then
                        Dettagli = Dettagli & " (" & DichiarazioniGeoVIS.Settings.GeneralThemes.Item(i).DateReference & ")"
                    End If
                    infoPath = DichiarazioniGeoVIS.Settings.GeneralThemes.Item(i).Path
                    sottoitem = listThemes.Items.Add(ThemeName)  'Aggiunta Layer Raster
                    'Senza RGB aggiungo i Raster presenti in vista
                    CombRGBtemp = Trim(Servizio.GetRGBcombination(CurViewIndex))
                    'abilita visualizzazione solo se componente contentuto isomorfo/visualizzato e senza combinazione utente...
                    If CombRGBtemp = "" And Servizio.ComponentGetVisibility(CurViewIndex, ThemeName, DichiarazioniGeoVIS.VisibilityCompTypeGet.Raster) = True Then
                        StatusChecking = True
                        sottoitem.Checked = True
                        StatusChecking = False
                    Else
                        If InStr(CombRGBtemp, "|" & ThemeName & "|", CompareMethod.Text) > 0 Then
                            InfoType = "(*) " & InfoType
                        End If
                    End If
                    sottoitem.SubItems.Add(InfoType)
                    sottoitem.SubItems.Add(Dettagli)
                    sottoitem.SubItems.Add(infoPath)
                Case Else
            End Select
        Next
        'Setto le dimensioni di visualizzazione degli elementi
        listThemes.Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        listThemes.Columns(1).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        listThemes.Columns(2).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        listThemes.Columns(3).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        listThemes.Visible = True
    End Sub
    ''' <summary>
    ''' Applies a row's check to the active view. Point, arc and polygon rows toggle that feature
    ''' type of the named component. RGB rows set or clear the view's combination. Raster rows show
    ''' or hide a raster.
    ''' </summary>
    Private Sub listThemes_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles listThemes.ItemChecked
        Dim RGBcombination As String  'Indica se la voce è un combinatore Rgb o qualcosa di ordinario
        Dim item As ListViewItem
        Dim oldCursor As Cursor

        If Me.StatusChecking = True Then
            Exit Sub
        End If
        ' Rows with fewer than three subitems are skipped. ResetInterfaccia sets Checked on each
        ' new row before adding its type, details and path subitems, so any ItemChecked raised
        ' while the list is being filled returns here and does not re-apply visibility.
        If e.Item.SubItems.Count < 3 Then
            Exit Sub
        End If


        'Test se tema speciale gruppo interno
        Select Case e.Item.SubItems(1).Text
            'Punti
            Case My.Resources.InfoPOINTS
                ' Visibility goes to Servizio.ActiveViewIndex. radView_CheckedChanged activates a
                ' view before listing it, which keeps the rows and the active view aligned.
                Servizio.ComponentSetVisibility(Servizio.ActiveViewIndex, e.Item.Text, DichiarazioniGeoVIS.VisibilityCompTypeSet.Points, e.Item.Checked, False)
                MainForm.ShArcMultiViewerMain.ActiveView.RefreshControl()
                Exit Sub
            'Archi
            Case My.Resources.InfoARCS
                Servizio.ComponentSetVisibility(Servizio.ActiveViewIndex, e.Item.Text, DichiarazioniGeoVIS.VisibilityCompTypeSet.Arcs, e.Item.Checked, False)
                MainForm.ShArcMultiViewerMain.ActiveView.RefreshControl()
                Exit Sub
            'Poligoni
            Case My.Resources.InfoPOLYGONS
                Servizio.ComponentSetVisibility(Servizio.ActiveViewIndex, e.Item.Text, DichiarazioniGeoVIS.VisibilityCompTypeSet.Polygons, e.Item.Checked, False)
                MainForm.ShArcMultiViewerMain.ActiveView.RefreshControl()
                Exit Sub
        End Select


        'Test se comparto speciale RGB (combine)
        oldCursor = Me.Cursor : Me.Cursor = Cursors.WaitCursor  'Freccia snandare se processo occupato
        ' Removes the "(*) " marker added in ResetInterfaccia so a marked raster still matches
        ' "RASTER" below.
        RGBcombination = Replace(e.Item.SubItems(1).Text, "(*) ", "", 1, -1, CompareMethod.Text)
        If e.Item.Checked = False Then
            'Se click deselezionato deseleziona il tutto
            Select Case RGBcombination
                Case "RGB"
                    MainForm.ShArcMultiViewerMain.ActiveView.ImageCombineRgbThemesParams = ""  'Rimuove
                    MainForm.ShArcMultiViewerMain.ActiveView.ImageCombineRgbThemes()  'Attiva fittiziamente
                    Servizio.ComponentSetVisibility(Servizio.ActiveViewIndex, "", DichiarazioniGeoVIS.VisibilityCompTypeSet.RGBcombination, True, False)  'Ripristina piena tutta la multicombinazione, siccome i componenti da togliere sono gia Invisibili ad un livello inferiore (non si tolgono macroblocchi)
                Case "RASTER", "RDE"  'Raster/RDE senza conbinazione precedente/Raster/RDE
                    'Rimuove quella in essere
                    Servizio.ComponentSetVisibility(Servizio.ActiveViewIndex, e.Item.Text, DichiarazioniGeoVIS.VisibilityCompTypeSet.Raster, False, False)
            End Select
            MainForm.ShArcMultiViewerMain.ActiveView.RefreshControl()
            Me.Cursor = oldCursor  'Ripristina cursore originale
            Exit Sub
        End If
        'Click attivato
        Select Case RGBcombination
            Case "RGB"
                'Aggiungi combinate
                MainForm.ShArcMultiViewerMain.ActiveView.ImageCombineRgbThemesParams = e.Item.SubItems(3).Text
                MainForm.ShArcMultiViewerMain.ActiveView.ImageCombineRgbThemes()  'Attiva fittiziamente
                Servizio.ComponentSetVisibility(Servizio.ActiveViewIndex, "", DichiarazioniGeoVIS.VisibilityCompTypeSet.RGBcombination, True, False)  'Ripristina piena tutta la multicombinazione
            Case "RASTER", "RDE"
                ' Checking a raster shows it and hides the other rasters of the view. The loop
                ' below then unchecks their rows.
                Servizio.ComponentSetVisibility(Servizio.ActiveViewIndex, e.Item.Text, DichiarazioniGeoVIS.VisibilityCompTypeSet.RasterHideOther, True, False)
        End Select
        ' From here the handler unchecks the other raster and RGB rows itself. StatusChecking
        ' stays True until the loop ends, so those unchecks return at the top of this handler
        ' instead of hiding the layer just shown.
        StatusChecking = True
        'deseleziona tutti i raster (nome intero) + RGB e lascia solo il selezionato (nome intero)
        'RGB e raster si escludono a vicenda
        Select Case RGBcombination
            Case "RGB", "RASTER", "RDE"
                'Controlla solo se è uno dei precedenti temi poi smista Raster normale e Raster con combinazione
                For Each item In listThemes.CheckedItems
                    If Replace(item.SubItems(1).Text, "(*) ", "", 1, -1, CompareMethod.Text) = "RGB" Or _
                           Replace(item.SubItems(1).Text, "(*) ", "", 1, -1, CompareMethod.Text) = "RASTER" Or _
                           Replace(item.SubItems(1).Text, "(*) ", "", 1, -1, CompareMethod.Text) = "RDE" Then  'Rgb compresi combinati o Raster senza combinati (nome intero)
                        ' The row just checked keeps its check. Rows are matched by their name
                        ' text.
                        If item.Text = e.Item.Text Then  'spento selezionato
                            Continue For
                        End If
                        item.Checked = False
                    End If
                Next
        End Select
        Me.Cursor = oldCursor  'Ripristina cursore originale

        'Rivede stato della vista
        StatusChecking = False
        'Ridisegna la vista
        MainForm.ShArcMultiViewerMain.ActiveView.RefreshControl()
    End Sub


    'Interfaccia Base Pulsanti
    Private Sub btExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExit.Click
        Me.Close()
    End Sub
    'Interfaccia Rendering
    Private Sub chkTrasparent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTrasparent.CheckedChanged
        If sender.Checked Then
            ' WindowsAlpha is a percentage, so the default "70" gives an opacity of 0.7.
            Me.Opacity = Int(MainInterface.LoadSetting("Interface", "WindowsAlpha", "70")) / 100
        Else
            Me.Opacity = 1
        End If
    End Sub
    Private Sub radView_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radView0.CheckedChanged, radView1.CheckedChanged, radView2.CheckedChanged, radView3.CheckedChanged
        Dim v As Integer  'Vista da attivare

        ' The button being unchecked raises this event too, and only the newly checked one acts.
        If Not sender.Checked Then
            Exit Sub
        End If

        Select Case sender.Name
            Case "radView0"
                MainForm.ShArcMultiViewerMain(0).Activate = True  'Attivo la Vista selezionata
            Case "radView1"
                MainForm.ShArcMultiViewerMain(1).Activate = True  'Attivo la Vista selezionata
            Case "radView2"
                MainForm.ShArcMultiViewerMain(2).Activate = True  'Attivo la Vista selezionata
            Case "radView3"
                MainForm.ShArcMultiViewerMain(3).Activate = True  'Attivo la Vista selezionata
        End Select
        ' Takes the last character of the button name, so "radView2" gives 2. Only single-digit
        ' suffixes work.
        v = CInt(Mid(CStr(sender.name), sender.name.length))   'Identifica la vista da gestire (nome del pulsante; ultimo numero letterale)

        ' False leaves the radio buttons untouched, so this rebuild does not raise CheckedChanged
        ' again.
        Me.ResetInterfaccia(v, False)  'Si ri_seleziona il pulsante
    End Sub
    Private Sub btService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btService.Click
        MainForm.ShArcMultiViewerMain.ShowMultiViewerThemes()
    End Sub
End Class
