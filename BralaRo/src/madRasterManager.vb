Option Compare Text

Imports BralaRo.GeoVIS

Public Class madRasterManager

    ''' <summary>
    ''' Must stay paired with GOOGLE_SET_OWNER in Load, using the same window Handle.
    ''' </summary>
    Private Sub madRasterManager_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        'Questa chiamata serve a togliere il focus input dai servers
        'e a riossegnarlo al padre
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CInt(Handle))

        'Aggiorno la View
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub madRasterManager_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        'Questa chiamata serve assegnare il focus input a questa finestra
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CInt(Handle))

        'Titolo
        Me.Icon = Settings.AppIcon
        Me.Text = My.Resources.Resources.ToolMadCatRasterManager

        'Tocca lanciare le traduzioni
        'per gli elementi delle toolbar
        'per gli elementi dei menu
        'per gli elementi delle window
        btLoadRaster.Text = My.Resources.Resources.ButtonMadCatLoadRaster
        btLoadRDE.Text = My.Resources.Resources.ButtonMadCatLoadRDE
        btSaveSel.Text = My.Resources.Resources.ButtonMadCatSaveSelectedRaster
        btSaveAll.Text = My.Resources.Resources.ButtonMadCatSaveAllRaster
        btUnloadSel.Text = My.Resources.Resources.ButtonMadCatUnloadSelectedRaster
        btUnloadAll.Text = My.Resources.Resources.ButtonMadCatUnloadAllRaster
        btExit.Text = My.Resources.Resources.ButtonClose

        ' Runs after the button captions are set, so ResetStatus decides the enabled state on
        ' first display.
        ResetInterfaccia()
    End Sub

#Region "Reset Interfaccia"

    Private Sub ResetInterfaccia()
        Dim IndLayer As Integer
        Dim IntName As String
        Dim ExtName As String
        Dim Details As String
        Dim Bands As String
        Dim Portion As String
        Dim ShortName As String
        Dim DateRif As String
        Dim NodeX As ListViewItem

        'Resetto l'interfaccia
        listThemes.Items.Clear()
        ' The columns are rebuilt on every call, replacing the two designer columns and the A–D
        ' sample rows. RasterSave depends on index 1 being Type and index 2 being Details.
        listThemes.Columns.Clear()
        listThemes.Columns.Add("Name")
        listThemes.Columns.Add("Type")
        listThemes.Columns.Add("Details")
        listThemes.Columns.Add("Bands")
        listThemes.Columns.Add("Portion")
        listThemes.Columns.Add("Short name")
        listThemes.Columns.Add("Date")

        ' Theme items are 1-based. Only Raster and GRID themes get a row, so list positions do not
        ' match theme indexes. Rows are matched by their text.
        For IndLayer = 1 To Settings.GeneralThemes.CountThemes(True, True, True, True)
            'Considero solo i temi raster tradizionali
            If Settings.GeneralThemes.Item(IndLayer).ThemeType = GeoVISpro.ThemeType.Raster Or Settings.GeneralThemes.Item(IndLayer).ThemeType = GeoVISpro.ThemeType.GRID Then
                IntName = Settings.GeneralThemes.Item(IndLayer).InternalName
                ExtName = Settings.GeneralThemes.Item(IndLayer).ThemeTypeAsString
                Details = Settings.GeneralThemes.Item(IndLayer).Path
                Bands = QUARELIO.Utilities.StringAfter(Settings.GeneralThemes.Item(IndLayer).ChosenBands, "-TRANSLATE", False)
                Portion = QUARELIO.Utilities.StringAfter(Settings.GeneralThemes.Item(IndLayer).Portion, "-PORTION", False)
                ShortName = Settings.GeneralThemes.Item(IndLayer).ShortName
                DateRif = Settings.GeneralThemes.Item(IndLayer).DateReference

                'Riempio la tabella
                NodeX = listThemes.Items.Add(IntName)
                NodeX.SubItems.Add(ExtName)
                NodeX.SubItems.Add(Details)
                NodeX.SubItems.Add(Bands)
                NodeX.SubItems.Add(Portion)
                NodeX.SubItems.Add(ShortName)
                NodeX.SubItems.Add(DateRif)
            End If
        Next

        'Autoresize solo la prima volta
        If Settings.GeneralThemes.CountThemes(False, True, True, False) > 0 Then
            listThemes.Columns.Item(0).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            listThemes.Columns.Item(1).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            listThemes.Columns.Item(2).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            listThemes.Columns.Item(3).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            listThemes.Columns.Item(4).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            listThemes.Columns.Item(5).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            listThemes.Columns.Item(6).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        End If

        ' Keeps the themes manager window consistent with the loaded layers while it is open.
        If madThemesManager.Visible Then
            madThemesManager.ResetInterfaccia(CInt(ActiveViewIndex()), True)
        End If
        ViewsResetCaption()

        'Resetta lo stato dei controlli
        ResetStatus()
    End Sub

    ''' <summary>
    ''' The selection buttons need both loaded themes and a selected row. The all-rows buttons need
    ''' only loaded themes.
    ''' </summary>
    Private Sub ResetStatus()
        If Settings.GeneralThemes.CountThemes(False, True, True, False) > 0 Then
            btSaveAll.Enabled = True
            btUnloadAll.Enabled = True
            If listThemes.SelectedItems.Count > 0 Then
                btSaveSel.Enabled = True
                btUnloadSel.Enabled = True
            Else
                btSaveSel.Enabled = False
                btUnloadSel.Enabled = False
            End If
        Else
            btSaveSel.Enabled = False
            btSaveAll.Enabled = False
            btUnloadSel.Enabled = False
            btUnloadAll.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' ThmNode.Text must be the internal name, and the subitem order must match the columns added
    ''' in ResetInterfaccia.
    ''' </summary>
    Private Sub RasterSave(ByVal ThmNode As ListViewItem)
        Dim Pathname As String
        Dim Invpath As String
        Dim ChannelName As String
        Dim ActiveLayerName As String

        'Al serverGD va passato il path completo,
        'al tNx invece la mappinfo_dir,
        'nel dubbio passo path completo

        If ThmNode.SubItems.Item(1).Text <> "RASTER" Then
            MsgBox(My.Resources.Resources.ErrorWritingRDE)
            Exit Sub
        End If

        'Salvo il tema attivo
        'quindi lo attivo
        ActiveLayerName = MainForm.ShArcMF.TNLrequest("THEME_ACTIVE")
        ChannelName = ThmNode.Text 'IntName
        Call MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE |" & ChannelName & "|")

        'Dialog
        'ed eseguo il programma
        Invpath = MainForm.ShArcMF.TNLrequest("THEME_RASTERNAME |" & ChannelName & "|")
        ' The raster name is read before and after this command. Only a difference between the two
        ' readings changes the stored path and possibly the theme name.
        Call MainForm.ShArcMF.DoCommandID(CMD_RASTERSAVEAS)
        Pathname = MainForm.ShArcMF.TNLrequest("THEME_RASTERNAME |" & ChannelName & "|")

        'update interfaccia - si mantiene ActiveTheme.IntName = ChannelName
        Call MainForm.ShArcMF.TNLexecute("THEME_SAVERASTERCLR |" & ChannelName & "| |" & Pathname & "|")

        'Non tocco nulla nella proprietarrio - path e nome da dialog
        If Invpath <> Pathname Then
            'Trasferisco la modifica in GeneralThemes().Item(TabIndex).Path
            ThmNode.SubItems.Item(2).Text = Pathname
            ' Settings is updated along with the cell, because the next ResetInterfaccia rebuilds
            ' the rows from Settings.
            Settings.GeneralThemes.Item(ChannelName).Path = Pathname

            'Attenzione: 
            'questa sezione di codice
            'deve gestire un caso che solo io so che e' reale !!!!!
            'ossia il caso di doppio caricamento dello stesso theme 
            '(utile per applicazioni di rapporti che confrontano gli stessi dati su luoghi diversi)
            'in questo caso si verifica l'ombra "..._01" nel nome del tema
            'ed il tNx perde l'alias (qundi nome del tema)

            'Ripristino il nome del tema, 
            'se necessario - Itemname - IntName - alias
            Dim ThemeName As String
            Dim TmpCounter As Long

            'Tento la stessa logica usata in themesdelete
            'Provo scartando un contesto di gestione dei nomi
            ThemeName = System.IO.Path.GetFileNameWithoutExtension(Pathname)
            TmpCounter = 0
            ' Starts from the saved file's base name and adds _1, _2 and so on until the name is
            ' free or equals the theme's current name. With Option Compare Text the check against
            ' ChannelName ignores case. Example: saving to C:\maps\dem.tif while another theme is
            ' already named dem gives dem_1, or dem_2 if dem_1 is taken too.
            Do While Settings.GeneralThemes.ListThemes.ContainsKey(ThemeName) And ThemeName <> ChannelName
                TmpCounter = TmpCounter + 1
                ThemeName = System.IO.Path.GetFileNameWithoutExtension(Pathname) & "_" & TmpCounter
            Loop

            'Controllo che non sia cambiato il Nome del tema,
            'se non coincide lo devo cambiare
            If ThemeName <> ChannelName Then
                MainForm.ShArcMF.TNLexecute("THEME_RENAME |" & ChannelName & "| |" & ThemeName & "|")
                ' Settings is still keyed by the old ChannelName, so the rename must come after
                ' the lookup and after THEME_RENAME. Later lookups in this method must use the new
                ' name.
                Settings.GeneralThemes.Item(ChannelName).InternalName = ThemeName
            End If
        End If

        'Attivo il tema precedente
        Call MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE |" & ActiveLayerName & "|")
    End Sub

#End Region

    Private Sub listThemes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listThemes.DoubleClick
        Dim theme As ThemesPRO.Theme

        'notifico l'uso del raster loader
        'per discriminare funzionalita'  legate

        '- apertura in modalita' edit
        '- gestione di path e nome
        '- esecuzione di animazioni sul path
        'alla gestione originale del fraLoadRaster

        theme = Settings.GeneralThemes.Item(listThemes.SelectedItems(0).Text)
        ' An internal name with no matching theme leaves the dialog unopened and nothing changed.
        If theme Is Nothing Then Exit Sub
        fraLoadRaster.Tag = "$$EDIT$$"
        ' Passes the internal name to the dialog for the edit-mode handling signalled by the Tag
        ' above.
        fraLoadRaster.lbInfo.Tag = theme.InternalName

        'apro il dialog caricando le proprieta' ed eventuali animazioni
        fraLoadRaster.txtFilename.Text = theme.Path
        fraLoadRaster.txtShortName.Text = theme.ShortName
        ' An empty DateReference means no date: the checkbox stays unchecked, and unchecking it on
        ' OK stores an empty string again.
        If theme.DateReference <> String.Empty Then
            fraLoadRaster.dtDateReference.Value = Date.ParseExact(theme.DateReference, {"d", "d'/'M'/'yyyy"}, Nothing, Globalization.DateTimeStyles.None)
            fraLoadRaster.chkDateReference.Checked = True
        Else
            fraLoadRaster.chkDateReference.Checked = False
        End If

        If fraLoadRaster.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then
            'scrivo list view
            theme.ShortName = fraLoadRaster.txtShortName.Text
            If fraLoadRaster.chkDateReference.Checked = True Then
                theme.DateReference = fraLoadRaster.dtDateReference.Value.ToShortDateString
            Else
                theme.DateReference = String.Empty
            End If
            ' Rebuilding the list from Settings shows the new values but clears the current
            ' selection.
            ResetInterfaccia()
        End If
    End Sub

    Private Sub listThemes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listThemes.SelectedIndexChanged
        ResetStatus()
    End Sub

    Private Sub btLoadRaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLoadRaster.Click
        MainInterface.ExecuteFunction("MADCATloadRaster", "")
        ResetInterfaccia()
    End Sub

    Private Sub btLoadRDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLoadRDE.Click
        MainInterface.ExecuteFunction("MADCATloadRDE", "")
        ResetInterfaccia()
    End Sub

    Private Sub btSaveSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaveSel.Click
        For Each ThmNode As ListViewItem In listThemes.SelectedItems
            RasterSave(ThmNode)
        Next
        ResetInterfaccia()
    End Sub

    Private Sub btSaveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaveAll.Click
        For Each ThmNode As ListViewItem In listThemes.Items
            RasterSave(ThmNode)
        Next
        ResetInterfaccia()
    End Sub

    Private Sub btUnloadSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUnloadSel.Click
        For Each ThmNode As ListViewItem In listThemes.SelectedItems
            Theme.ThemeDelete(ThmNode.Text)
        Next
        ' The list is rebuilt once after all deletions, not after each row.
        ResetInterfaccia()
        'Aggiorno la View
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub btUnloadAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUnloadAll.Click
        For Each ThmNode As ListViewItem In listThemes.Items
            Theme.ThemeDelete(ThmNode.Text)
        Next
        ResetInterfaccia()
        'Aggiorno la View
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub btExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExit.Click
        Me.Close()
    End Sub
End Class
