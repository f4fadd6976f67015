Option Compare Text
Option Explicit On

Imports ShapeService_Pro
Imports BralaRo.GeoVIS
Imports ThemesPRO
Imports System.Drawing
Imports System.Environment
Imports GeoVISpro

Namespace GeoVIS


Module Servizio


    ' Dichiarazione dello storico degli zoom
    Public LastZoom() As String  ' contiene i Window-Extent utilizzati nell'ultimo zoom
    ''' <summary>
    ''' Points at the extent currently shown. ZoomBack moves it down to no lower than 1, ZoomNext
    ''' moves it up to no higher than the upper bound of LastZoom, and ZoomSaveExtents sets it to
    ''' the upper bound.
    ''' </summary>
    Public LastZoomIndex As Long  ' Indice dello zoom usato +/- di uno

    ' Dichiarazione della Variabile che controlla il salvataggio degli Extents per la funzione Zoom Back
    Private LastZoomSuspend As Boolean   ' se settata sospende il salvataggio degli extents per la funzione Zoom Back

    ''
    ''' <summary> Verifica o meno la presenza di un dato attributo nel tema di input
    ''' </summary>
    ''' <param name="ThmName"></param>
    ''' <param name="ThmFeature"></param>
    ''' <param name="AttributeName"></param>
    ''' <returns>TRUE se l'attributo esiste, FALSE se non esiste</returns>
    ''' <remarks></remarks>
    Public Function AttributeExists(ByVal ThmName As String, ByVal ThmFeature As DichiarazioniGeoVIS.FeatureType, ByVal AttributeName As String) As Boolean

        Dim ReadAttribute As String
        ' Any feature type other than points, arcs or polygons returns False.
        AttributeExists = False

        ' Qui legge gli attributi tutti insieme
        Dim attributi As String()

        ' Seleziono gli attributi in reazione al tipo di Feature di cui devo verificare gli atributi
        Select Case ThmFeature

            Case DichiarazioniGeoVIS.FeatureType.Points

                attributi = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & ThmName & "| POINT"), ",", , CompareMethod.Text)
            Case DichiarazioniGeoVIS.FeatureType.Arcs

                attributi = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & ThmName & "| ARC"), ",", , CompareMethod.Text)
            Case DichiarazioniGeoVIS.FeatureType.Polygons

                attributi = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & ThmName & "| POLYGON"), ",", , CompareMethod.Text)
            Case Else
                Exit Function
        End Select

        If attributi.Length >= 1 Then

            For Each attribute As String In attributi
                ReadAttribute = Trim(UCase(attribute))

                ' Both sides are trimmed and upper-cased, so " name " matches "NAME". The scan
                ' does not stop at the first match.
                If ReadAttribute = Trim(UCase(AttributeName)) Then

                    AttributeExists = True
                End If

            Next
        End If

    End Function

    ''
    ''' <summary> Estrae gli unique values dall'attributo di un dato tema
    ''' </summary>
    ''' <param name="ThmName"></param>
    ''' <param name="ThmFeature"></param>
    ''' <param name="AttributeName"></param>
    ''' <param name="UVcoll"></param>
    ''' <returns>TRUE se l'operazione e' andata a buon fine, FALSE se VUOTA o errore</returns>
    ''' <remarks></remarks>
    Public Function AttributeUniqueValues(ByVal ThmName As String, ByVal ThmFeature As DichiarazioniGeoVIS.FeatureType, ByVal AttributeName As String, ByRef UVcoll As Collection) As Boolean
        AttributeUniqueValues = False
        ' UVcoll must already exist. It is emptied before any check, so a False result always
        ' leaves it empty.
        UVcoll.Clear()

        ' esce se l'attributo non esiste
        If AttributeExists(ThmName, ThmFeature, AttributeName) = False Then Exit Function


        Dim aux As String, FeatureTypeSTR As String
        Select Case ThmFeature

            Case DichiarazioniGeoVIS.FeatureType.Points
                FeatureTypeSTR = "POINT"
            Case DichiarazioniGeoVIS.FeatureType.Arcs
                FeatureTypeSTR = "ARC"
            Case DichiarazioniGeoVIS.FeatureType.Polygons
                FeatureTypeSTR = "POLYGON"
            Case Else
                Exit Function
        End Select

        ' Builds THEME_NUMPOINTS, THEME_NUMARCS or THEME_NUMPOLYGONS. A non-numeric reply gives 0
        ' through Val and the function returns False.
        Dim intRecCount As Long = CLng(Val(MainForm.ShArcMF.TNLrequest("THEME_NUM" & FeatureTypeSTR & "S |" & ThmName & "|")))

        If intRecCount > 0 Then
            ' vado al primo record (non so se serve eseguire prima il comando di selezione ma non penso)
            MainForm.ShArcMF.TNLexecute("THEME_MOVEFIRST |" & ThmName & "| " & FeatureTypeSTR)
            ' The cursor starts at the first record and stops when the engine reports the current
            ' record invalid.
            While MainForm.ShArcMF.TNLrequest("THEME_CURRENT_ISVALID |" & ThmName & "| " & FeatureTypeSTR) = "1"  ' per tutti i record del tema
                aux = MainForm.ShArcMF.TNLrequest("THEME_GET_ATTRIBUTE |" & ThmName & "| " & FeatureTypeSTR & " " & AttributeName)
                ' Se il nuovo conteneuto del campo non esiste nella collezione lo aggiunge
                If Not (UVcoll.Contains(aux)) Then
                    ' The value is also the key. Collection keys ignore case, so "Abc" and "ABC"
                    ' are stored once, with the first spelling kept.
                    UVcoll.Add(aux, aux)
                End If
                ' avanza al record successivo
                MainForm.ShArcMF.TNLexecute("THEME_MOVENEXT |" & ThmName & "| " & FeatureTypeSTR)
            End While

            If UVcoll.Count > 0 Then AttributeUniqueValues = True
        End If
    End Function


    Public Function FeatureTypeFromSTR(ByVal FeatureTypeSTR As String) As DichiarazioniGeoVIS.FeatureType
        ' Unrecognised text falls back to Points, so this never signals an invalid input.
        FeatureTypeSTR = Trim(UCase(FeatureTypeSTR))

        ' default
        FeatureTypeFromSTR = DichiarazioniGeoVIS.FeatureType.Points
        Select Case FeatureTypeSTR

            Case "POINT", "POINTS", "PNT", "PNTS"
                FeatureTypeFromSTR = DichiarazioniGeoVIS.FeatureType.Points
            Case "ARC", "ARCS"
                FeatureTypeFromSTR = DichiarazioniGeoVIS.FeatureType.Arcs
            Case "POLYGON", "POLYGONS", "POL", "POLS"
                FeatureTypeFromSTR = DichiarazioniGeoVIS.FeatureType.Polygons

        End Select

    End Function

    Public Function FeatureTypeAsString(ByVal aFeatureType As DichiarazioniGeoVIS.FeatureType) As String
        Select Case aFeatureType

            Case DichiarazioniGeoVIS.FeatureType.Points
                Return "POINT"
            Case DichiarazioniGeoVIS.FeatureType.Arcs
                Return "ARC"
            Case DichiarazioniGeoVIS.FeatureType.Polygons
                Return "POLYGON"

            Case Else
                ' The keywords match those used in the TNL commands of this module. Other values
                ' give an empty string.
                Return String.Empty
        End Select
    End Function

    '----------------------------------------------------------------
    'Name: ComponentGetVisibility
    'Role: Restituisce la visibilitŕ dei componenti del tema vettoriale
    'Inputs: Nome del tema
    '        Tipo di elemento ( PUNTI, ARCHI, POLIGONI, RASTER)
    'Outputs: Visibile o no
    '----------------------------------------------------------------
    Public Function ComponentGetVisibility(ByVal ViewIndex As Long, ByVal ThemeName As String, ByVal CompType As DichiarazioniGeoVIS.VisibilityCompTypeGet) As Boolean

        ComponentGetVisibility = False

        ' controllo parametri in ingresso
        If ViewIndex < 0 Or ViewIndex > 3 Then Exit Function
        If ThemeName = "" Then Exit Function

        Try
            ' The indexer is used only to test that the theme exists in the view. Any exception
            ' returns False.
            MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).GetType()

        Catch ex As Exception
            Exit Function
        End Try

        Select Case CompType
            Case DichiarazioniGeoVIS.VisibilityCompTypeGet.All
                ' All is True only when points, arcs, polygons and raster are all visible.
                If MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.PointsVisible And MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.ArcsVisible And MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.PolygonsVisible And MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.RasterVisible Then
                    ComponentGetVisibility = True
                Else
                    ComponentGetVisibility = False
                End If

            Case DichiarazioniGeoVIS.VisibilityCompTypeGet.Points
                ComponentGetVisibility = MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.PointsVisible
            Case DichiarazioniGeoVIS.VisibilityCompTypeGet.Arcs
                ComponentGetVisibility = MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.ArcsVisible
            Case DichiarazioniGeoVIS.VisibilityCompTypeGet.Polygons
                ComponentGetVisibility = MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.PolygonsVisible
            Case DichiarazioniGeoVIS.VisibilityCompTypeGet.Raster
                ComponentGetVisibility = MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.RasterVisible
        End Select

    End Function

    '----------------------------------------------------------------
    'Name: ComponentSetVisibility
    'Role: 
    'Inputs: 
    'Outputs: 
    '----------------------------------------------------------------
    Public Function ComponentSetVisibility(ByVal ViewIndex As Long, ByVal ThemeName As String, ByVal VisibCompType As DichiarazioniGeoVIS.VisibilityCompTypeSet, Optional ByVal FlagVisible As Boolean = True, Optional ByVal FlagTemporary As Boolean = False) As Boolean

        ComponentSetVisibility = False

        ' controllo parametri in ingresso
        If ViewIndex < 0 Or ViewIndex > 3 Then Exit Function
        ' An empty theme name is only accepted for RasterNone and RGBcombination, because those
        ' two act on every raster theme of the view.
        If ThemeName = "" And VisibCompType <> DichiarazioniGeoVIS.VisibilityCompTypeSet.RasterNone And VisibCompType <> DichiarazioniGeoVIS.VisibilityCompTypeSet.RGBcombination Then Exit Function

        If ThemeName <> "" Then
            Try
                MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).GetType()

            Catch ex As Exception
                Exit Function
            End Try
        End If

        ' Calls made from ComponentSetVisibility_Service pass FlagTemporary = True, so captions
        ' are rebuilt once by the outer call rather than once per raster theme.
        Select Case VisibCompType
            Case DichiarazioniGeoVIS.VisibilityCompTypeSet.All
                MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.PointsVisible = FlagVisible
                MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.ArcsVisible = FlagVisible
                MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.PolygonsVisible = FlagVisible
                MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.RasterVisible = FlagVisible

            Case DichiarazioniGeoVIS.VisibilityCompTypeSet.Points
                MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.PointsVisible = FlagVisible
            Case DichiarazioniGeoVIS.VisibilityCompTypeSet.Arcs
                MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.ArcsVisible = FlagVisible
            Case DichiarazioniGeoVIS.VisibilityCompTypeSet.Polygons
                MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.PolygonsVisible = FlagVisible
            Case DichiarazioniGeoVIS.VisibilityCompTypeSet.Raster
                MainForm.ShArcMultiViewerMain(CInt(ViewIndex))(ThemeName).InternalObjects.RasterVisible = FlagVisible
            Case DichiarazioniGeoVIS.VisibilityCompTypeSet.RasterHideOther
                ComponentSetVisibility_Service(ViewIndex, DichiarazioniGeoVIS.VisibilityCompTypeSet.RasterHideOther, ThemeName)
            Case DichiarazioniGeoVIS.VisibilityCompTypeSet.RasterNone
                ComponentSetVisibility_Service(ViewIndex, DichiarazioniGeoVIS.VisibilityCompTypeSet.RasterNone)
            Case DichiarazioniGeoVIS.VisibilityCompTypeSet.RGBcombination
                ComponentSetVisibility_Service(ViewIndex, DichiarazioniGeoVIS.VisibilityCompTypeSet.RGBcombination)
        End Select

        ' aggiornamento caption solo se non serve aggiornare in precedenza per conto del chiamante
        If FlagTemporary = False Then ViewsResetCaption()

        ' True is returned for any component type that passed the checks, including one that
        ' matches no Case.
        ComponentSetVisibility = True

    End Function

    Private Sub ComponentSetVisibility_Service(ByVal ViewIndex As Long, ByVal VisibCompType As DichiarazioniGeoVIS.VisibilityCompTypeSet, Optional ByVal ThemeRasterToShow As String = "")

        ThemeRasterToShow = Trim(ThemeRasterToShow)

        Select Case VisibCompType

            Case DichiarazioniGeoVIS.VisibilityCompTypeSet.RasterNone

                ' imposta nessuna combinazione RGB di temi
                MainForm.ShArcMultiViewerMain(CInt(ViewIndex)).ImageCombineRgbThemesParams = ""
                ' Clearing the parameters and re-applying the combine removes any RGB composite
                ' before the single rasters are hidden.
                MainForm.ShArcMultiViewerMain(CInt(ViewIndex)).ImageCombineRgbThemes()
                ' rende invisibili tutti i temi attivi che fossero visibili
                For i As Integer = 1 To Settings.GeneralThemes.CountThemes()
                    Select Case Settings.GeneralThemes.Item(i).themeType

                        Case GeoVISpro.ThemeType.Image_rgb_32bit, GeoVISpro.ThemeType.ImmaginiPiramidi
                            ComponentSetVisibility(ViewIndex, Settings.GeneralThemes.Item(i).InternalName, DichiarazioniGeoVIS.VisibilityCompTypeSet.Raster, False, True)

                    End Select
                Next

            Case DichiarazioniGeoVIS.VisibilityCompTypeSet.RasterHideOther
                Dim i As Integer
                ' seĆ il parametro e' una stringa vuota visualizzo lo schermo blu
                If ThemeRasterToShow = String.Empty Then

                    QUARELIO.AudioUtilities.Beep()
                End If

                ' imposta nessuna combinazione RGB di temi
                MainForm.ShArcMultiViewerMain(CInt(ViewIndex)).ImageCombineRgbThemesParams = ""
                MainForm.ShArcMultiViewerMain(CInt(ViewIndex)).ImageCombineRgbThemes()
                ' rende invisibili tutti i temi attivi che fossero visibili
                For i = 1 To Settings.GeneralThemes.CountThemes()
                    Select Case Settings.GeneralThemes.Item(i).themeType

                        Case GeoVISpro.ThemeType.Image_rgb_32bit, GeoVISpro.ThemeType.ImmaginiPiramidi
                            If Settings.GeneralThemes.Item(i).InternalName = ThemeRasterToShow Then
                                ComponentSetVisibility(ViewIndex, Settings.GeneralThemes.Item(i).InternalName, DichiarazioniGeoVIS.VisibilityCompTypeSet.Raster, True, True)
                            Else
                                ComponentSetVisibility(ViewIndex, Settings.GeneralThemes.Item(i).InternalName, DichiarazioniGeoVIS.VisibilityCompTypeSet.Raster, False, True)
                            End If

                    End Select
                Next


            Case DichiarazioniGeoVIS.VisibilityCompTypeSet.RGBcombination
                Dim rgbbands As String
                Dim rgbbandscut As Object
                Dim i As Integer
                rgbbands = Trim(MainForm.ShArcMultiViewerMain(CInt(ViewIndex)).ImageCombineRgbThemesParams)
                If rgbbands <> String.Empty Then
                    rgbbandscut = Split(rgbbands, "|", , CompareMethod.Text)
                    For i = 1 To Settings.GeneralThemes.CountThemes()
                        Select Case Settings.GeneralThemes.Item(i).themeType

                            Case GeoVISpro.ThemeType.Image_rgb_32bit, GeoVISpro.ThemeType.ImmaginiPiramidi
                                ' Split tokens 1, 3 and 5 are compared with theme internal names.
                                ' Those three themes are made visible and every other raster theme
                                ' is hidden.
                                If Settings.GeneralThemes.Item(i).InternalName = rgbbandscut(1) Or Settings.GeneralThemes.Item(i).InternalName = rgbbandscut(3) Or Settings.GeneralThemes.Item(i).InternalName = rgbbandscut(5) Then
                                    ComponentSetVisibility(ViewIndex, Settings.GeneralThemes.Item(i).InternalName, DichiarazioniGeoVIS.VisibilityCompTypeSet.Raster, True, True)
                                Else
                                    ComponentSetVisibility(ViewIndex, Settings.GeneralThemes.Item(i).InternalName, DichiarazioniGeoVIS.VisibilityCompTypeSet.Raster, False, True)
                                End If

                        End Select
                    Next
                End If

        End Select

    End Sub

    '------------------------------------------
    ' impostazione caption delle viste da combinazioni RGB di livelli vettoriali e raster
    '------------------------------------------
    Public Sub ViewsResetCaption()
        ' Impostazione caption vista 
        Dim rgbbands() As String
        Dim ShRst As ThemesPRO.Theme
        Dim IsDefaultCombination As Boolean
        Dim i As Integer

        ' reset caption delle viste per tutti i caption dati per assenza di risultato
        MainForm.ShArcMultiViewerMain(0).Caption = String.Empty
        MainForm.ShArcMultiViewerMain(1).Caption = String.Empty
        MainForm.ShArcMultiViewerMain(2).Caption = String.Empty
        MainForm.ShArcMultiViewerMain(3).Caption = String.Empty
        Dim vista As Integer = 0
        Do
            ' verifica se la configurazione di default dei canali e' attiva per assegnare o meno il caption automatico alla vista
            IsDefaultCombination = True
            rgbbands = Split(GetRGBcombination(vista), "|", , CompareMethod.Text)
            ' At least seven tokens are needed to read positions 1 to 6. For "|a|R|a|G|a|B" the
            ' same theme sits on R, G and B, so the caption falls back to the visible raster's
            ' caption.
            If UBound(rgbbands) >= 6 Then

                'VB6 NOT ALWAYS WORK -> Sistemato counter 
                If rgbbands(1) = rgbbands(3) And rgbbands(3) = rgbbands(5) And rgbbands(2) = "R" And rgbbands(4) = "G" And rgbbands(6) = "B" Then
                    IsDefaultCombination = False
                End If
            Else
                IsDefaultCombination = False
            End If

            ' Any other full combination becomes the caption with the pipes removed, for example
            ' "|a|R|b|G|c|B" gives "aRbGcB".
            If IsDefaultCombination = True Then
                ' assegna come caption la combinazione di canali
                MainForm.ShArcMultiViewerMain(vista).Caption = GetRGBcombination(vista).Replace("|", "")
            Else
                ' se canali non standard assegna caption del tema
                For i = 1 To Settings.GeneralThemes.CountThemes()
                    ' The first visible raster theme in GeneralThemes order sets the caption. A
                    ' view with no visible raster keeps the empty caption set above.
                    ShRst = Settings.GeneralThemes.Item(i)
                    Select Case ShRst.ThemeType

                        Case GeoVISpro.ThemeType.ImmaginiPiramidi, GeoVISpro.ThemeType.Image_rgb_32bit
                            If ComponentGetVisibility(vista, ShRst.InternalName, DichiarazioniGeoVIS.VisibilityCompTypeGet.Raster) Then
                                MainForm.ShArcMultiViewerMain(vista).Caption = ThemeGetCaption(ShRst.InternalName)
                                Exit For
                            End If
                    End Select

                Next
            End If
            vista += 1

        Loop Until vista > 3
    End Sub

    Private Function ThemeGetCaption(ByVal ThemeName As String) As String
        Dim aux As String
        Dim ShRst As ThemesPRO.Theme
        ShRst = Settings.GeneralThemes.Item(ThemeName)

        If ShRst.InternalName <> String.Empty Then
            aux = ShRst.InternalName
        Else
            aux = "RASTER"
        End If

        ' Aggiunge le lunghezze d' onda
        If ShRst.ChosenBands <> String.Empty Then
            ' The bands shown are the text QUARELIO.Utilities.StringAfter returns after
            ' "-TRANSLATE", with spaces turned into dashes.
            aux = aux & " [" & QUARELIO.Utilities.StringAfter(ShRst.ChosenBands, "-TRANSLATE").Replace(" ", "-") & "] "
        End If

        ' Aggiunge le data di riferimento
        If ShRst.DateReference <> String.Empty Then
            aux = aux & " (" & ShRst.DateReference & ")"
        End If
        Return aux
    End Function

    '----------------------------------------------------------------
    'Name: GetRGBcombination
    'Role: Restituisce le bande selezionate per la visualizzazione RGB
    'Inputs:  
    'Outputs: Bande separate dal |
    '----------------------------------------------------------------
    Public Function GetRGBcombination(ByVal ViewIndex As Long) As String

        ' Views outside 0 to 3 give an empty string, which ViewsResetCaption treats as a
        ' non-default combination.
        GetRGBcombination = ""

        ' controllo parametri in ingresso
        If ViewIndex < 0 Or ViewIndex > 3 Then Exit Function

        GetRGBcombination = MainForm.ShArcMultiViewerMain(CInt(ViewIndex)).ImageCombineRgbThemesParams

    End Function

    Public Function ActiveViewIndex() As Long
        ActiveViewIndex = MainForm.ShArcMultiViewerMain.ActiveView.Index
    End Function

    '----------------------------------------------------------------
    'Name: SetProjectModified
    'Role: Imposta la modifica al progetto così che chieda il salvataggio in sistema.
    'Inputs: lo stato, solitamente vero, in casi particolari può essere settato a falso per non diventare modificato. 
    'Outputs: Vero se avvenuto senza errori
    '----------------------------------------------------------------
    Public Function SetProjectModified(Optional ByVal FlagModified As Boolean = True) As Boolean

        SetProjectModified = False

        If FlagModified = True Then
            MainForm.ShArcMF.TNLexecute("PROJECT_SETMODIFIED ON")

        Else
            MainForm.ShArcMF.TNLexecute("PROJECT_SETMODIFIED OFF")

        End If

        ' Always True. The flag only chooses between ON and OFF.
        SetProjectModified = True
    End Function

    '----------------------------------------------------------------
    'Name: AttributeType
    'Role: Restituisce una stringa se l'attributo è CHR, NUM, STD
    'Inputs: Nome del tema e dell'attributo 
    'Outputs: "CHR"/"NUM"/"STD"
    '----------------------------------------------------------------
    Public Function AttributeType(ByVal ThemeName As String, ByVal FeatType As DichiarazioniGeoVIS.FeatureType, ByVal AttributeName As String) As String
        AttributeType = ""
        Dim i As Long

        Dim rs As String()
        Dim Feature As String

        Select Case FeatType
            Case DichiarazioniGeoVIS.FeatureType.Points
                Feature = "POINT"
            Case DichiarazioniGeoVIS.FeatureType.Arcs
                Feature = "ARC"
            Case DichiarazioniGeoVIS.FeatureType.Polygons
                Feature = "POLYGON"
            Case Else
                Exit Function
        End Select

        ' Unlike AttributeExists, names are not trimmed here, but Option Compare Text still makes
        ' the match case-insensitive.
        Dim main() As String = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & ThemeName & "|  " & Feature), ",", , CompareMethod.Text)

        For i = 0 To main.Length - 1
            If main(CInt(i)) = AttributeName Then
                ' THEME_ATTRIBUTE numbers attributes from 1, hence i + 1 against the 0-based name
                ' array.
                rs = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE |" & ThemeName & "|  " & Feature & " " & i + 1), ",", , CompareMethod.Text)

                ' Token 1 is the type code. For code "1" with token 3 equal to "2" the result is
                ' "NUM2". An unknown attribute returns "".
                Select Case rs(1)
                    Case "0" 'StandardDataTypeCHR
                        AttributeType = "CHR"
                    Case "1" 'StandardDataTypeNUM
                        AttributeType = "NUM" & rs(3)
                    Case Else
                        AttributeType = "STD" & rs(3)
                End Select
                Exit Function
            End If
        Next i

    End Function

    '----------------------------------------------------------------
    'Name: AttributeLength
    'Role: Restituisce la lunghezza dell'attributo
    'Inputs: Nome del tema e dell'attributo 
    'Outputs: Lunghezza
    '----------------------------------------------------------------
    Public Function AttributeLength(ByVal ThemeName As String, ByVal FeatType As DichiarazioniGeoVIS.FeatureType, ByVal AttributeName As String) As Integer
        ' -1 marks an unknown feature type or an attribute not found. Otherwise token 2 of the
        ' THEME_ATTRIBUTE reply is returned.
        AttributeLength = -1
        Dim i As Long

        Dim rs As String()
        Dim Feature As String

        Select Case FeatType
            Case DichiarazioniGeoVIS.FeatureType.Points
                Feature = "POINT"
            Case DichiarazioniGeoVIS.FeatureType.Arcs
                Feature = "ARC"
            Case DichiarazioniGeoVIS.FeatureType.Polygons
                Feature = "POLYGON"
            Case Else
                Exit Function
        End Select

        Dim main() As String = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & ThemeName & "|  " & Feature), ",", , CompareMethod.Text)

        For i = 0 To main.Length - 1
            If main(CInt(i)) = AttributeName Then
                rs = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE |" & ThemeName & "|  " & Feature & " " & i + 1), ",", , CompareMethod.Text)
                AttributeLength = CInt(QUARELIO.Utilities.ToLong(rs(2)))
                Exit Function
            End If
        Next i

    End Function

    Public Function GetMacroTempFileName() As String

        Dim aux As Long = 0
        Dim path As String = Settings.ProjectFolder & "\MacroTNL"
        ' Picks the first free name of MacroTNL0.tnl, MacroTNL1.tnl and so on. The file is not
        ' created here, so two calls before writing return the same name.
        While System.IO.File.Exists(path & aux & ".tnl")
            aux = aux + 1
        End While

        Return path & aux & ".tnl"
    End Function


    ' mi serve per creare dei file temporanei nella cartella temporanea
    Public Function GetTempFileName(ByVal anExtension As String) As String
        Dim aux As Object = Settings.DirTemp
        Dim aPath As String = String.Empty
        'per togliere il punto..
        anExtension = Trim(Replace(anExtension, ".", ""))
        ' Every dot is removed, so ".sho" and "sho" give the same extension, and an empty one
        ' becomes "tmp".
        If anExtension = String.Empty Then anExtension = "tmp"

        ' Random names are drawn until one does not exist in Settings.DirTemp.
        Do
            aPath = aux & "\" & System.IO.Path.ChangeExtension(System.IO.Path.GetRandomFileName(), "." & anExtension)

        Loop Until Not (System.IO.File.Exists(aPath))
        Return aPath

    End Function

    Public Function FeaturesDelete(Optional ByVal FeatureType As DichiarazioniGeoVIS.FeatureTypeToDel = DichiarazioniGeoVIS.FeatureTypeToDel.Auto) As Boolean
        Dim vals() As String
        FeaturesDelete = False

        ' get edit handle info
        vals = Split(MainForm.ShArcMF.TNLrequest("EDITHANDLE_GETINFO"), " ", , CompareMethod.Text)
        ' EDITHANDLE_GETINFO is split on spaces. Token 0 is the feature keyword and token 1 the
        ' TNSHARCUNIQUEID of the handled feature. Fewer than two tokens means nothing is under
        ' edit.
        If vals.Length > 1 Then

            Select Case vals(0)

                Case "POLYGON"
                    If FeatureType = DichiarazioniGeoVIS.FeatureTypeToDel.Polygons Or FeatureType = DichiarazioniGeoVIS.FeatureTypeToDel.Auto Then
                        ' NEW replaces the current selection, so only the handled feature is
                        ' deleted by the ONLYSELECTED command that follows.
                        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & Theme.CurTheme & "| POLYGON TNSHARCUNIQUEID = " & vals(1) & " NEW")

                        MainForm.ShArcMF.TNLexecute("THEME_DELPOLYGONS |" & Theme.CurTheme & "| ONLYSELECTED PRESERVEATTRIBUTES")
                        MainForm.ShArcMultiViewerMain.Refresh()
                        MainForm.ShArcMF.TNLexecute("DIGIT_STOP")

                        Return True
                    End If

                Case "POINT"
                    If FeatureType = DichiarazioniGeoVIS.FeatureTypeToDel.Points Or FeatureType = DichiarazioniGeoVIS.FeatureTypeToDel.Auto Then
                        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & Theme.CurTheme & "| POINT TNSHARCUNIQUEID = " & vals(1) & " NEW")
                        MainForm.ShArcMF.TNLexecute("THEME_DELPOINTS |" & Theme.CurTheme & "| ONLYSELECTED PRESERVEATTRIBUTES")
                        MainForm.ShArcMultiViewerMain.Refresh()
                        MainForm.ShArcMF.TNLexecute("DIGIT_STOP")

                        Return True
                    End If

                Case "ARC"
                    If FeatureType = DichiarazioniGeoVIS.FeatureTypeToDel.Arcs Or FeatureType = DichiarazioniGeoVIS.FeatureTypeToDel.Auto Then
                        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & Theme.CurTheme & "| ARC TNSHARCUNIQUEID = " & vals(1) & " NEW")
                        MainForm.ShArcMF.TNLexecute("THEME_DELARCS |" & Theme.CurTheme & "| ONLYSELECTED PRESERVEATTRIBUTES")
                        MainForm.ShArcMultiViewerMain.Refresh()
                        MainForm.ShArcMF.TNLexecute("DIGIT_STOP")

                        Return True
                    End If

            End Select
        Else 'nessun elemento in edit
            ' With no edit handle, each matching feature type is tried in turn. In Auto mode
            ' polygons are tried first, then points, then arcs.
            If FeatureType = DichiarazioniGeoVIS.FeatureTypeToDel.Polygons Or FeatureType = DichiarazioniGeoVIS.FeatureTypeToDel.Auto Then ' se e' un poligono lo elimino
                Dim dr As Long = CLng(MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" & Theme.CurTheme & "| POLYGON"))


                ' Returns False when nothing is selected, and nothing is refreshed or stopped.
                If dr > 0 Then
                    ' delete polygons selected
                    MainForm.ShArcMF.DoCommandID(CMD_POLYDEL)
                    ' refresh views
                    MainForm.ShArcMultiViewerMain.Refresh()
                    MainForm.ShArcMF.TNLexecute("DIGIT_STOP")
                    Return True
                End If

            End If
            If FeatureType = DichiarazioniGeoVIS.FeatureTypeToDel.Points Or FeatureType = DichiarazioniGeoVIS.FeatureTypeToDel.Auto Then  'se Ŕ un punto lo elimino 
                Dim dr As Long = CLng(MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" & Theme.CurTheme & "| POINT"))

                If dr > 0 Then
                    ' delete points selected
                    MainForm.ShArcMF.DoCommandID(CMD_POLYDEL)
                    ' refresh views
                    MainForm.ShArcMultiViewerMain.Refresh()
                    MainForm.ShArcMF.TNLexecute("DIGIT_STOP")
                    Return True
                End If

            End If
            If FeatureType = DichiarazioniGeoVIS.FeatureTypeToDel.Arcs Or FeatureType = DichiarazioniGeoVIS.FeatureTypeToDel.Auto Then  ' se e' un arco lo elimino
                Dim dr As Long = CLng(MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" & Theme.CurTheme & "| ARC"))

                If dr > 0 Then
                    ' delete arcs selected
                    MainForm.ShArcMF.DoCommandID(CMD_ARCDEL)
                    ' refresh views
                    MainForm.ShArcMultiViewerMain.Refresh()
                    MainForm.ShArcMF.TNLexecute("DIGIT_STOP")
                    Return True
                End If
            ElseIf FeatureType <> DichiarazioniGeoVIS.FeatureTypeToDel.Polygons And FeatureType <> DichiarazioniGeoVIS.FeatureTypeToDel.Points Then 'caso impossibile
                QUARELIO.AudioUtilities.Beep()
            End If


        End If
        Return False
    End Function

    Public Function FeaturesHandledToSelected(Optional ByVal FeatureType As DichiarazioniGeoVIS.FeatureTypeToSel = DichiarazioniGeoVIS.FeatureTypeToSel.Auto) As Boolean
        Dim vals() As String
        FeaturesHandledToSelected = False

        ' get edit handle info
        vals = Split(MainForm.ShArcMF.TNLrequest("EDITHANDLE_GETINFO"), " ", , CompareMethod.Text)
        If vals.Length > 1 Then
            Select Case vals(0)
                Case "POLYGON"
                    If FeatureType = DichiarazioniGeoVIS.FeatureTypeToSel.Polygons Or FeatureType = DichiarazioniGeoVIS.FeatureTypeToSel.Auto Then
                        ' Same selection as in FeaturesDelete but nothing is deleted. It returns
                        ' False when no feature is under edit or the type does not match.
                        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & Theme.CurTheme & "| POLYGON TNSHARCUNIQUEID = " & vals(1) & " NEW")
                        MainForm.ShArcMultiViewerMain.Refresh()
                        MainForm.ShArcMF.TNLexecute("DIGIT_STOP")

                        Return True
                    End If

                Case "POINT"
                    If FeatureType = DichiarazioniGeoVIS.FeatureTypeToSel.Points Or FeatureType = DichiarazioniGeoVIS.FeatureTypeToSel.Auto Then
                        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & Theme.CurTheme & "| POINT TNSHARCUNIQUEID = " & vals(1) & " NEW")
                        MainForm.ShArcMultiViewerMain.Refresh()
                        MainForm.ShArcMF.TNLexecute("DIGIT_STOP")

                        Return True
                    End If

                Case "ARC"
                    If FeatureType = DichiarazioniGeoVIS.FeatureTypeToSel.Arcs Or FeatureType = DichiarazioniGeoVIS.FeatureTypeToSel.Auto Then
                        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & Theme.CurTheme & "| ARC TNSHARCUNIQUEID = " & vals(1) & " NEW")
                        MainForm.ShArcMultiViewerMain.Refresh()
                        MainForm.ShArcMF.TNLexecute("DIGIT_STOP")

                        Return True
                    End If

            End Select
        End If
        Return False
    End Function
    '----------------------------------------------------------------
    'Name: GetRasterDataReference
    'Role: Serve per estrarre la data dal tema raster fornito come input o per fare inserire la data dall'utente.
    'Inputs: parametri delle funzioni.
    'Outputs: Data di riferimento nel tema, in stringa, nel formato italiano D/M/Y 
    '----------------------------------------------------------------
    Public Function GetRasterDataReference(ByVal RasterThmName As String, Optional ByVal AskUser As Boolean = False) As String
        Dim dta As String
        dta = RasterThmName
        If dta.Length >= 8 Then
            dta = dta.Substring(dta.Length - 8, 8)
            ' The last eight characters are read as YYYYMMDD and rearranged to "YYYY-MM-DD", which
            ' IsDate reads alike in every culture. A name shorter than eight characters is kept only if
            ' IsDate accepts it whole.
            dta = dta.Substring(0, 4) & "-" & dta.Substring(4, 2) & "-" & dta.Substring(6, 2)

            If IsDate(dta) = False Then
                dta = String.Empty
            End If
        ElseIf IsDate(dta) = False Then
            dta = String.Empty
        End If

        If AskUser Then
            ' The computed date is offered as the default. Cancelling the box returns an empty
            ' string, which ends in an empty result.
            dta = InputBox(My.Resources.Resources.InfoReferenceDate, RasterThmName, dta)
        End If
        ' conversione da stringa a data e a stringa italiana
        If IsDate(dta) Then
            Try
                ' Day and month are written without leading zeros, for example day 5 and month 3
                ' give "5/3/" followed by the year.
                dta = CDate(dta).Day & "/" & CDate(dta).Month & "/" & CDate(dta).Year
            Catch ex As Exception
                dta = String.Empty
            End Try
            Return dta
        End If
        Return String.Empty
    End Function
    '----------------------------------------------------------------
    'Name: GetRasterShortName
    'Role: Calcola un nome breve univoco per il tema raster fornito come input o lo fa inserire all'utente.
    'Inputs: parametri delle funzioni.
    'Outputs: Nome breve del tema
    '----------------------------------------------------------------
    Public Function GetRasterShortName(ByVal RasterName As String, ByVal ShortName As String, ByVal AskUser As Boolean) As String
        Dim notfound As Boolean, control As Integer
        Dim ref As Integer = 0

        GetRasterShortName = String.Empty
        ' rimozione degli spazi
TestEmpty:
        ' A raster file that does not exist yields an empty name.
        If System.IO.File.Exists(RasterName) = False Then GoTo Ext
        While ShortName.IndexOf(" ") > 0
            ShortName = ShortName.Replace(" ", "")
        End While
        If ShortName.Length > 5 Then
            ShortName = Trim(ShortName.Substring(0, 5))
        End If
        If ShortName = String.Empty Then
            ShortName = System.IO.Path.GetFileName(RasterName)
            While ShortName.IndexOf(" ") > 0
                ShortName = ShortName.Replace(" ", "")
            End While
            ShortName = ShortName.Substring(0, Math.Min(5, ShortName.Length))
        End If

        If AskUser Then
            ShortName = InputBox(My.Resources.Resources.InfoShortName & vbCr & System.IO.Path.GetFileName(RasterName), My.Resources.Resources.InfoShortName, ShortName)
            While ShortName.IndexOf(" ") > 0
                ShortName = ShortName.Replace(" ", "")
            End While
            ' An empty answer from the user returns the first five characters of the file name, or
            ' the whole name when shorter, without the uniqueness check.
            If ShortName = String.Empty Then Return System.IO.Path.GetFileName(RasterName).Substring(0, Math.Min(5, System.IO.Path.GetFileName(RasterName).Length))
        End If

        ' calcolo controllo del valore delle lunghezza inferiore a 5
        Dim minsn As String
        If ShortName.Length < 5 Then
            minsn = ShortName
        Else
            minsn = ShortName.Substring(0, 4)
        End If

TestAgain:
        notfound = True
        While notfound
            notfound = False
            For control = 1 To Settings.GeneralThemes.CountThemes()
                ' Option Compare Text makes this match case-insensitive, so "abcd1" collides with
                ' "ABCD1".
                If Settings.GeneralThemes.Item(control).ShortName = ShortName Then
                    notfound = True
                    Exit For
                End If
            Next
            ' incremento nome tema
            If notfound Then
                ' The counter carries on from the last try, and every candidate is checked against
                ' all themes again. Past 99 the function ends through Ext and returns an empty
                ' string.
                ref = ref + 1
                ' se esce dai valori accettati per il nome dei temi (99) allora ugnora e' gia pieno
                If ref > 99 Then GoTo Ext
                ' se arriva alla decima partenza modifico il nome per lasciare spazio al valore della decina
                If ref = 10 And minsn.Length > 3 Then minsn = minsn.Substring(0, minsn.Length - 1)
                ' Builds the next candidate from the base plus the counter. For "ABCDE" the base
                ' is "ABCD", giving "ABCD1" to "ABCD9". At 10 the base drops a character to give
                ' "ABC10", which keeps the result at five characters.
                ShortName = minsn & ref
            End If
        End While
EndEx:
        If ShortName = String.Empty Then ShortName = System.IO.Path.GetFileName(RasterName).Substring(0, 5)
        GetRasterShortName = ShortName
Ext:
    End Function

    '----------------------------------------------------------------
    'Name: FillRasterShortName
    'Role: Serve per riempire in automatico tutti gli short name dei temi raster senza short name
    'Inpu: 
    'Output: 
    '----------------------------------------------------------------
    Public Function FillRasterShortName() As Boolean
        FillRasterShortName = False
        Dim co As Integer
        Dim ShRst As ThemesPRO.Theme
        For co = 1 To Settings.GeneralThemes.CountThemes()
            ShRst = Settings.GeneralThemes.Item(co)
            If (ShRst.ThemeType = GeoVISpro.ThemeType.Image_rgb_32bit Or ShRst.ThemeType = GeoVISpro.ThemeType.ImmaginiPiramidi) And ShRst.ShortName = String.Empty Then

                ' The new short name is assigned before the next theme is handled, so later
                ' rasters in the loop see it during their own uniqueness check.
                ShRst.ShortName = GetRasterShortName(ShRst.Path, String.Empty, False)
                FillRasterShortName = True

            End If
        Next

    End Function

    '----------------------------------------------------------------
    'Name: ZoomBack
    'Role: funzione che riesegue l'ultimo zoom dopo aver effettuato alcune operazioni di zoom
    'Inputs: Nessuno
    'Outputs: Booleana che indica lo stato di svolgimento della funzione
    '                   - Esecuzione conclusa senza errori : VERA
    '                   - Altro: FALSO
    '----------------------------------------------------------------
    Public Function ZoomBack() As Boolean

        ' Steps one entry back and replays it with ZOOM_WINDOW. While the replay runs,
        ' LastZoomSuspend is set, so any ZoomSaveExtents call in that window returns False and
        ' does not push the replayed extent. It beeps and returns False when the index is already
        ' at 1.
        ZoomBack = False

        ' controllo che la matrice LastZoom contenga dei dati
        If LastZoom Is Nothing Then Exit Function

        ' controllo che la matrice contenente i dati abbia almeno una riga
        If LastZoom.Length < 1 Then Exit Function

        ' controllo che l'indice corrente non sia gią alla prima riga della matrice
        ' di conseguenza sarebbe un ZoomBack instantaneo senza gradi di libertŕ 
        ' perchč potrei fare solo uno ZoomBack
        If LastZoomIndex <= 1 Then
            QUARELIO.AudioUtilities.Beep()
            Exit Function
        End If

        ' abbasso di uno l'indice corrente
        LastZoomIndex -= 1

        ' salta nella pila degli zoom gią fatti, alla riga segnalata dall'indice corrente
        ' awerto la funzione che svolge lo zoom memorizzato che non deve inserirsi
        ' a sua volta nella matrice
        LastZoomSuspend = True

        ' esegue lo zoom
        MainForm.ShArcMF.TNLexecute("ZOOM_WINDOW " & LastZoom(CInt(LastZoomIndex)))
        ' effettuo il Refresh per ridisegnare la mappa.
        MainForm.ShArcMultiViewerMain.Refresh()
        ' elimino la modalitŕ di sospensione
        LastZoomSuspend = False

        ' do il Focus al Form Main
        MainForm.Focus()

        ' ritorna un errore solo nel caso in cui LastZoom non ha elementi creati
        ' Altrimenti una volta eseguito correttamente l'istruzione di zoom lo indica come
        ' un esito positivo.
        ZoomBack = True

    End Function

    '----------------------------------------------------------------
    'Name: ZoomNext
    'Role: funzione che esegue lo ZoomNext salvando il successivo della pila degli zoom in caso precedente sia stato usato uno ZoomBack 
    'Inputs: Nessuno
    'Outputs: Booleana che indica lo stato di svolgimento della funzione
    '                   - Esecuzione conclusa senza errori : VERA
    '                   - Altro: FALSO
    '----------------------------------------------------------------
    Public Function ZoomNext() As Boolean

        ' Mirror of ZoomBack. It only moves forward while entries exist past the current index,
        ' which happens only after a ZoomBack.
        ZoomNext = False

        ' controllo che la matrice LastZoom contenga dei dati
        If LastZoom Is Nothing Then Exit Function

        ' controllo che la matrice contenente i dati abbia almeno una riga
        If LastZoom.Length < 1 Then Exit Function

        ' controllo che l'indice corrente non sia gia all'ultima riga della matrice
        ' di conseguenza sarebbe uno ZoomNext senza alcun ZoomBack eseguito
        ' o comunque non sarebbero disponibili righe successive all'indice corrente
        If LastZoomIndex >= LastZoom.GetUpperBound(0) Then
            QUARELIO.AudioUtilities.Beep()
            Exit Function
        End If

        ' alzo di uno l'indice corrente
        LastZoomIndex += 1

        ' salta nella pila degli zoom gia fatti, in posizione successiva della pila
        ' awerto la funzione che svolge lo zoom memorizzato che non deve inserirsi
        ' a sua volta nella matrice
        LastZoomSuspend = True

        ' esegue lo zoom
        MainForm.ShArcMF.TNLexecute("ZOOM_WINDOW " & LastZoom(CInt(LastZoomIndex)))
        ' effettuo il Refresh per ridisegnare la mappa.
        MainForm.ShArcMultiViewerMain.Refresh()
        ' elimino la modalita' di sospensione
        LastZoomSuspend = False

        ' do il Focus al Form Main
        MainForm.Focus()

        ' ritorna un errore solo nel caso in cui non esista una riga successiva o LastZoom non ha elementi creati
        ' Altrimenti una volta eseguito correttamente l'istruzione di zoom lo indica come
        ' un esito positivo.
        ZoomNext = True

    End Function

    '----------------------------------------------------------------
    'Name: ZoomSaveExtents()
    'Role: funzione che salva gli ultimi Extents utilizzati per la funzione ZoomBack in caso di
    '      uso successivo della pila degli extent
    'Inputs: anExtent
    '        chiave di ricerca
    'Outputs: Booleana che indica lo stato di svolgimento della funzione
    '                   - Esecuzione conclusa senza errori : VERA
    '                   - Altro: FALSO
    '----------------------------------------------------------------
    Public Function ZoomSaveExtents(ByVal anExtent As String) As Boolean
        Dim aux() As Object, aux2() As Object
        Dim p As Long
        Dim win As String
        ZoomSaveExtents = False
        ' esce se sospesa la memorizzazione degli extents
        If LastZoomSuspend = True Then Exit Function

        ' rimuove gli spazi bianchi multipli dalla stringa
        win = Replace(anExtent, "  ", " ", , , CompareMethod.Text)
        win = Replace(win, "  ", " ", , , CompareMethod.Text)
        ' After these three passes a run of up to eight spaces shrinks to one (8, 4, 2, 1). The
        ' string must then split into exactly five tokens, with token 3 greater than token 1 and
        ' token 4 greater than token 2. Otherwise nothing is stored, so a zero-width, zero-height
        ' or inverted frame is never recorded. The raw anExtent is what gets stored and compared,
        ' not the collapsed copy.
        win = Replace(win, "  ", " ", , , CompareMethod.Text)

        ' eseguo lo split della stringa e ne produco un array di 5 elementi

        aux = Split(win, " ", , CompareMethod.Text)

        ' se è effettivamente uno zoom ho esattamente 4 parametri nella stringa che era la mia win
        If Not aux.Length = 5 Then Exit Function

        ' verifica che lo Zoom Frame non sia troppo piccolo
        If QUARELIO.Utilities.ToDouble(aux(3)) <= QUARELIO.Utilities.ToDouble(aux(1)) Or QUARELIO.Utilities.ToDouble(aux(4)) <= QUARELIO.Utilities.ToDouble(aux(2)) Then Exit Function


        ' gestione della matrice degli extents
        If LastZoom Is Nothing Then ' se la matrice non Ŕ mai stata creata la creo e aggiungo l'extent
            ' The first extent goes into slot 1. ZoomBack stops at index 1, so slot 0 is never
            ' replayed.
            ReDim LastZoom(1)
            LastZoom(1) = anExtent
        Else 'se giŕ esiste di conseguenza ha almeno la dimensione necessario
            ' se Ŕ troppo grande la matrice la dimensiono all'ultimo valore utile con almeno 5 numeri
            ' scrive negli ultimi 5 elementi ridimensionando
            If LastZoom.GetUpperBound(0) >= 100 Then
                aux2 = LastZoom
                ReDim LastZoom(5)
                ' Keeps only the five newest extents, copied into slots 1 to 5. With an upper
                ' bound of 100, entries 96 to 100 land in 1 to 5 and slot 0 stays unused.
                For p = aux2.GetUpperBound(0) - LastZoom.GetUpperBound(0) + 1 To aux2.GetUpperBound(0)
                    LastZoom(CInt(p - aux2.GetUpperBound(0) + LastZoom.GetUpperBound(0))) = CStr(aux2(CInt(p)))
                Next
                LastZoomIndex = LastZoom.GetUpperBound(0)
            End If

            ' salvataggio dell'extent attuale solo se differente dall'ultimo salvato
            If anExtent <> LastZoom(CInt(LastZoomIndex)) Then
                p = LastZoom.GetUpperBound(0) + 1
                ReDim Preserve LastZoom(CInt(p))
                LastZoom(CInt(p)) = anExtent
            End If

        End If
        ' The index always moves to the newest slot. After a ZoomBack, a new extent is appended
        ' after the entries ahead of the old index, and those entries are not dropped.
        LastZoomIndex = LastZoom.GetUpperBound(0)
        ZoomSaveExtents = True
    End Function

    '----------------------------------------------------------------
    'Name: LegendChangeAttribute
    'Role: cambia l'attributo controllarle di una legenda, tramite l'analisi del file SHO inserito come parametro
    ' il file di output viene sostituito e puň anche non esistere prima della chiamata della funzione
    'Inputs: file SHO con la descrizione della legenda
    '        attributo da utilizzare
    'Outputs: success
    '----------------------------------------------------------------
    Public Function LegendChangeAttribute(ByVal FileSHOinput As String, ByVal FileSHOoutput As String, ByVal AttributeName As String) As Boolean
        Dim file As System.IO.StreamReader
        Dim fileout As System.IO.StreamWriter
        Dim FirstRecord As Boolean
        Dim i As Integer
        LegendChangeAttribute = False

        Dim AppFileSho As String = Settings.DirTemp & "VELMELIN_tmp.sho"
        Dim line As String
        Dim arr() As String
        ' apre il file in lettura
        file = New System.IO.StreamReader(FileSHOinput)
        ' Writing to a temporary file first lets FileSHOoutput be the same path as FileSHOinput.
        ' The reader is closed before the output is replaced. The fixed temp name is overwritten
        ' on every call.
        fileout = New System.IO.StreamWriter(AppFileSho)
        ' legge tutto
        FirstRecord = True
        While file.EndOfStream = False
            line = file.ReadLine()
            If FirstRecord Then
                arr = Split(line, " ", , CompareMethod.Text)
                ' Only the first line changes. Its third space-separated token becomes the
                ' attribute name, so "A B OLD D" becomes "A B NEW D".
                line = arr(0) & " " & arr(1) & " " & AttributeName
                For i = 3 To UBound(arr)
                    line = line & " " & arr(i)
                Next
                FirstRecord = False
            End If
            fileout.WriteLine(line)
        End While
        file.Close()
        fileout.Close()

        If System.IO.File.Exists(FileSHOoutput) Then System.IO.File.Delete(FileSHOoutput)
        System.IO.File.Move(AppFileSho, FileSHOoutput)
        ' Success is judged only by the output file existing after the move.
        If System.IO.File.Exists(FileSHOoutput) Then LegendChangeAttribute = True
    End Function
    '----------------------------------------------------------------
    'Name: LegendActivexIsDefined
    'Role: Verifica se l'activex di tematizzazione e' definito
    'NOTA: Non e' per niente veloce la funzione, quindi non vanno controllate troppo le legende
    'Inputs: Nome del tema e feature type in stringa "POINTS" "POLYGONS" "ARCS"
    'Outputs: true se e' attivo
    '----------------------------------------------------------------
    Public Function LegendActivexIsDefined(ByVal ThemeName As String, ByVal Feature As String) As Boolean
        Dim TempFile As String = GetTempFileName("")
        Dim file As System.IO.StreamReader
        Dim RetVal As Boolean = False
        Feature = UCase(Feature)
        ' The temp file is removed first, so its presence after THEME_SAVELEGEND shows the save
        ' wrote it.
        System.IO.File.Delete(TempFile)
        ' salva la legenda
        MainForm.ShArcMF.TNLexecute("THEME_SAVELEGEND |" & ThemeName & "| |" & TempFile & "| " & Feature)
        If System.IO.File.Exists(TempFile) = True Then

            file = New System.IO.StreamReader(TempFile)
            Dim arr() As String = Split(file.ReadLine(), " ", , CompareMethod.Text)
            file.Close()

            ' il numero di eventi di tematizzazione
            If Val(arr(1)) > 0 Then
                ' A second token above zero on the first legend line counts as defined. Each call
                ' writes and reads a file.
                RetVal = True
            End If
            System.IO.File.Delete(TempFile)
        End If
        Return RetVal
    End Function

    '----------------------------------------------------------------
    'Name: LegendIsOutlined
    'Role: legge il numero di eventi di tematizzazione e controlla se si parla di una legenda outlined o meno
    'NOTA: Legge solo i poligoni
    'Inputs: Nome del tema
    'Outputs: false se non e' outlined
    '----------------------------------------------------------------
    Public Function LegendIsOutlined(ByVal aTheme As String) As Boolean
        Dim Collfill As New Collection
        Dim Collno As New Collection
        Dim Legendline As String
        Dim file As System.IO.StreamReader

        Dim fvalue, fp() As String
        Dim FillDiverso As Boolean = False
        Dim NoDiverso As Boolean = False
        Dim OutLinedLegend As Boolean = False

        Dim FileShoLegenda As String = GetTempFileName(".sho")
        ' salva la legenda
        MainForm.ShArcMF.TNLexecute("THEME_SAVELEGEND |" & aTheme & "| |" & FileShoLegenda & "| POLYGON")

        ' pass with object list to delete duplicates
        file = New System.IO.StreamReader(FileShoLegenda)
        Try
        ' Each record is six lines. Only the fourth line is parsed and the last two are skipped. A
        ' record cut short before its fourth line ends the loop.
        While file.EndOfStream = False
            Legendline = file.ReadLine ' number of catagories
            Legendline = file.ReadLine 'name of attribute
            Legendline = file.ReadLine ' datatype of attribute
            Legendline = file.ReadLine 'length of attribute
            ' se fine del file esce dal while
            If Legendline Is Nothing Then Exit While
            Legendline = QUARELIO.Utilities.StringTrim(Legendline)
            fp = Split(Legendline, " ", , CompareMethod.Text)
            ' Collection keys are compared case-insensitively, so triples differing only in letter
            ' case count as equal.
            fvalue = fp(2) & " " & fp(3) & " " & fp(4)
            If Collfill.Count > 0 Then
                If Not Collfill.Contains(fvalue) Then
                    FillDiverso = True
                    Collfill.Add(fvalue, fvalue) ' aggiunge l'elemento
                End If
            Else
                Collfill.Add(fvalue, fvalue) ' aggiunge l'elemento
            End If

            fvalue = fp(5) & " " & fp(6) & " " & fp(7)

            If Collno.Count > 0 Then
                If Not Collno.Contains(fvalue) Then
                    NoDiverso = True
                    Collno.Add(fvalue, fvalue) ' aggiunge l'elemento
                End If
            Else
                Collno.Add(fvalue, fvalue) ' aggiunge l'elemento
            End If

            Legendline = file.ReadLine ' empty
            Legendline = file.ReadLine ' empty

        End While
        Finally
            file.Close()
            System.IO.File.Delete(FileShoLegenda)
        End Try
        ' Outlined means every record shares one fill triple (tokens 2 to 4) while the outline
        ' triples (tokens 5 to 7) differ. A legend with a single record is therefore never
        ' outlined.
        If FillDiverso = False And NoDiverso = True Then OutLinedLegend = True
        LegendIsOutlined = OutLinedLegend
    End Function

    ''
    ''' <summary> Legge il file .sho della legenda e imposta il FillType del tema in base a quel che trova 
    '''     dallo stesso.
    ''' </summary>
    ''' <param name="aTheme">Nome del tema vettoriale</param>
    ''' <remarks></remarks>
    Public Function LegendSetFillTypeFromLegend(ByVal aTheme As String) As GeoVISpro.FillType
        Dim Collfill As New Collection
        Dim Collno As New Collection
        Dim Legendline As String
        Dim file As System.IO.StreamReader

        Dim fvalue, fp() As String
        Dim FillDiverso As Boolean = False
        Dim NoDiverso As Boolean = False
        Dim FillPastello, FillStandard As Boolean
        Dim result As GeoVISpro.FillType = 0

        Dim FileShoLegenda As String = GetTempFileName(".sho")
        ' salva la legenda
        MainForm.ShArcMF.TNLexecute("THEME_SAVELEGEND |" & aTheme & "| |" & FileShoLegenda & "| POLYGON")

        ' pass with object list to delete duplicates
        FillPastello = True
        FillStandard = True

        file = New System.IO.StreamReader(FileShoLegenda)
        Try
        While file.EndOfStream = False

            Legendline = file.ReadLine ' number of catagories
            Legendline = file.ReadLine 'name of attribute
            Legendline = file.ReadLine ' datatype of attribute
            Legendline = file.ReadLine 'length of attribute

            ' se fine del file esce dal while
            If Legendline Is Nothing Then Exit While

            Legendline = QUARELIO.Utilities.StringTrim(Legendline)
            fp = Split(Legendline, " ", , CompareMethod.Text)
            fvalue = fp(2) & " " & fp(3) & " " & fp(4)

            If Collfill.Count > 0 Then
                If Not Collfill.Contains(fvalue) Then
                    FillDiverso = True
                    Collfill.Add(fvalue, fvalue) ' aggiunge l'elemento
                End If
            Else
                Collfill.Add(fvalue, fvalue) ' aggiunge l'elemento
            End If

            fvalue = fp(5) & " " & fp(6) & " " & fp(7)

            If Collno.Count > 0 Then
                If Not Collno.Contains(fvalue) Then
                    NoDiverso = True
                    Collno.Add(fvalue, fvalue) ' aggiunge l'elemento
                End If
            Else
                Collno.Add(fvalue, fvalue) ' aggiunge l'elemento
            End If

            ' Test su tipo di fill da impostare
            If Val(fp(1)) > 6 Then
                ' NON č FILLPASTELLO
                FillPastello = False
            End If

            ' Token 1 decides the fill. Every record at 6 or below means pastello, and every
            ' record from 7 to 13 means standard. A mix, or a value above 13, clears both.
            If Val(fp(1)) <= 6 Or Val(fp(1)) > 13 Then
                ' NON č FILLSTANDARD
                FillStandard = False
            End If

            Legendline = file.ReadLine ' empty
            Legendline = file.ReadLine ' empty

        End While
        Finally
            file.Close()
            System.IO.File.Delete(FileShoLegenda)
        End Try
        ' Outlined takes precedence over the other two. A legend with no records leaves both flags
        ' True, so the result stays 0.
        If FillDiverso = False And NoDiverso = True Then
            result = FillType.outlined
        ElseIf FillPastello = True And FillStandard = False Then
            result = FillType.pastello
        ElseIf FillPastello = False And FillStandard = True Then
            result = FillType.standard
        End If

        ' Safe
        Select Case result
            Case FillType.pastello
                ' The fill type and the menu check are applied to Theme.CurTheme, whichever theme
                ' aTheme names.
                Settings.GeneralThemes.Item(Theme.CurTheme).Filltype = FillType.pastello
                ToolMenuCheck("MCMLfillSolidNormOutline", True)
            Case FillType.standard
                Settings.GeneralThemes.Item(Theme.CurTheme).Filltype = FillType.standard
                ToolMenuCheck("MCMLfillTraspNormOutline", True)
            Case FillType.outlined
                Settings.GeneralThemes.Item(Theme.CurTheme).Filltype = FillType.outlined
                ToolMenuCheck("MCMLcoloredOutline", True)

            Case Else
                Settings.GeneralThemes.Item(Theme.CurTheme).Filltype = 0
                ' A result of 0 sets the same menu check as pastello.
                ToolMenuCheck("MCMLfillSolidNormOutline", True)
        End Select

        Return result
    End Function

    ''
    ''' <summary> Loads a legend file (.sho, .sha, .shu) into a theme and makes it the theme's legend
    ''' in the views. Without SHOpath: a VELMELIN type chosen while the legend is standard loads the
    ''' default VELMELIN symbology (SHOdefaultPath), otherwise the theme's current legend in the
    ''' editor is taken (after the symbology editor or LEGEND_CHANGE_* commands). A VELMELIN legend is
    ''' keyed on the code attribute of the active setting; VelmelinMultiple gives each view whose
    ''' setting is defined its own copy keyed on that setting's code. The type becomes the current
    ''' legend type unless a standard legend goes to a theme other than the main layer.
    ''' </summary>
    Public Sub LoadLegendSHO(ByVal ThemeName As String, ByVal FType As DichiarazioniGeoVIS.FeatureType, Optional ByVal LegendType As VELMELIN.General.VELMELINLegendType = VELMELIN.General.VELMELINLegendType.StandardSingle, Optional ByVal SHOpath As String = "")
        Dim Feature As String = FeatureTypeAsString(FType)
        Dim LoadPath, ViewPath As String
        Dim i As Integer
        If SHOpath = String.Empty Then
            If LegendType <> VELMELIN.General.VELMELINLegendType.StandardSingle And VELMELIN.General.VELMELINCurLegendType = VELMELIN.General.VELMELINLegendType.StandardSingle Then
                SHOpath = VELMELIN.SHOmanagement.SHOdefaultPath(True)
            Else
                SHOpath = GetTempFileName(Choose(FType + 1, ".shu", ".sha", ".sho"))
                MainForm.ShArcMF.TNLexecute("THEME_SAVELEGEND |" & ThemeName & "| |" & SHOpath & "| " & Feature)
            End If
        End If
        If Not System.IO.File.Exists(SHOpath) Then Exit Sub
        If LegendType <> VELMELIN.General.VELMELINLegendType.StandardSingle And Pro.VELMELIN.GetCodeActive <> String.Empty Then
            LoadPath = GetTempFileName(".sho")
            LegendChangeAttribute(SHOpath, LoadPath, Pro.VELMELIN.GetCodeActive)
            SHOpath = LoadPath
        End If
        LoadPath = SHOpath
        With MainForm.ShArcMultiViewerMain
            Select Case FType
                Case DichiarazioniGeoVIS.FeatureType.Points : .LegendDefaultPointChange(ThemeName, SHOpath)
                Case DichiarazioniGeoVIS.FeatureType.Arcs : .LegendDefaultArcChange(ThemeName, SHOpath)
                Case Else : .LegendDefaultPolygonChange(ThemeName, SHOpath)
            End Select
            ' An empty path makes the view use the default set just above.
            For i = 0 To 3
                ViewPath = String.Empty
                If LegendType = VELMELIN.General.VELMELINLegendType.VelmelinMultiple AndAlso Pro.VELMELIN.IsSet(i) Then
                    ViewPath = GetTempFileName(".sho")
                    LegendChangeAttribute(SHOpath, ViewPath, Pro.VELMELIN.GetCode(i))
                    If i = ActiveViewIndex() Then LoadPath = ViewPath
                End If
                If .Views(i)(ThemeName) IsNot Nothing Then .Views(i)(ThemeName).LegendPath(CInt(FType)) = ViewPath
            Next
        End With
        MainForm.ShArcMF.TNLexecute("THEME_LOADLEGEND |" & ThemeName & "| |" & LoadPath & "| " & Feature)
        If LegendType <> VELMELIN.General.VELMELINLegendType.StandardSingle Or ThemeName = Settings.LayerMain Then VELMELIN.General.VELMELINCurLegendType = LegendType
    End Sub

    '------------------------
    ' Manipolazione delle stringhe TNL
    ' Inserisce le pipe per creare una stringa comprensibile alla linea di comando che gestisca anche eventuali spazi
    ' ha bisogno del .replace perchč potrebbero esserci le pipe all'interno del comando se la funzione viene chiamata
    ' piů di una volta
    '-------------------------
    Public Function FormatTnlString(ByVal aString As String) As String
        ' Pipes are removed first, so passing an already wrapped string does not double them.
        ' "a|b" becomes "ab".
        aString = aString.Replace("|", "")
        'Adatta le stringhe vuote per il commando TNL
        If aString = String.Empty Then
            ' An empty argument becomes "|||" for the command line.
            Return "|||"
        ElseIf aString.IndexOf(" ") > 0 Then
            ' Only a space after the first character triggers wrapping, so "my theme" becomes "|my
            ' theme|".
            Return "|" & aString & "|"
        Else
            Return aString
        End If
    End Function

End Module
End Namespace
