Option Strict Off
Option Explicit On

''' <summary>
''' Command codes for the map control. Every value in this module is distinct, and callers tell
''' commands apart by number alone, so a new code must not reuse one already listed.
''' </summary>
Friend Module SISMAcommandID
	
    ''' <summary>
    ''' The list is grouped by function, not sorted by value, so search the whole module before
    ''' choosing a new number.
    ''' </summary>
    Public Const CMD_ZOOMALL As Integer = 32927 'View/Zoom All
    Public Const CMD_ZOOMSELECT As Integer = 33052 'View/Zoom Selection
    Public Const CMD_ZOOMINCENTER As Integer = 33065 'View/Zoom In Center
    Public Const CMD_ZOOMOUTCENTER As Integer = 33066 'View/Zoom Out Center
    Public Const CMD_ZOOMSCALE As Integer = 32893
    Public Const CMD_ZOOMBACK As Integer = 32926
    Public Const CMD_ZOOMREDRAW As Integer = 32854
    Public Const CMD_ZOOMRECT As Integer = 32769
    Public Const CMD_ZOOMPAN As Integer = 33525
    Public Const CMD_ZOOMINOUT As Integer = 32768

    Public Const CMD_IDENTIFY As Integer = 33374
    Public Const CMD_FIND As Integer = 33375
	
	
    Public Const CMD_MISURALINEA As Integer = 32858             'Misure lineari(Utilities)
    Public Const CMD_MISURARECT As Integer = 32859              'Area Rettangolare(Utilities)
    Public Const CMD_MISURAPOLY As Integer = 32860              'Area Poligonale(Utilities)

    Public Const CMD_RDECONNECT As Integer = 33522

    ' CMD inserimento Punti di reggistrazione
    Public Const CMD_WINTHEMES As Integer = 32903 'start up del cmd per la visualizzaz. tematismi in finestra
    Public Const CMD_WINLEGARC As Integer = 32889 'apertura memo x la costruz. della legenda per le linee
    Public Const CMD_WINLEGPTS As Integer = 32890 'apertura memo x la costruz. della legenda per i punti
    Public Const CMD_WINLEGPOL As Integer = 32891 'apertura memo x la costruz. della legenda per i poligoni

    ''' <summary>
    ''' Codes within a group are not contiguous: add and delete are 32793 and 32794 but delete-all
    ''' is 32824. No code can be computed from another.
    ''' </summary>
    Public Const CMD_GCPADD As Integer = 32793 'command per l'inserimento di Punti di Controllo e Registrazione
    Public Const CMD_GCPDEL As Integer = 32794 'command per la cancellazione di Punti di Controllo e Registrazione
    Public Const CMD_GCPDELALL As Integer = 32824 'command per la cancellazione dei Punti di Contr.e Reg. nella tab
    Public Const CMD_GCPTRASF As Integer = 32801 'trasformazione dei punti di Controllo e Registrazione
    Public Const CMD_LINKADD As Integer = 32797 'Aggiunta punti per il LinkArea(4 punti per immagine)
    Public Const CMD_LINKDEL As Integer = 32798 'cancellazione punti per il LinkArea(4 punti per immagine)
    Public Const CMD_LINKDELALL As Integer = 32821 'cancella tutti punti per il LinkArea(4 punti per immagine)
    Public Const CMD_LINKWARP As Integer = 32802 'Creazioni delle immagini Origine, Remappata, Linkata
    Public Const CMD_COORDCONV As Integer = 32828 'Conversione singolo punto
    Public Const CMD_COORDDEF As Integer = 32827 'Definizione sistema di coordinate di lavoro
    Public Const CMD_COORDCALC As Integer = 33536 'Calcolo sisteme immagine da paramentri di trasformazione
    Public Const CMD_TRASLA As Integer = 32825 'Traslazione immagine
    Public Const CMD_RUOTA As Integer = 32826 'rotazione immagine
    Public Const CMD_RASTERLOAD As Integer = 32807 'Caricamento raster
    Public Const CMD_RASTERLOAD3 As Integer = 33542 'Caricamento raster con R-G-B
    Public Const CMD_RASTERSTRETCH As Integer = 32829 'Stiramento raster
    ''' <summary>
    ''' These are one code per direction, 33529 for 8 to 24 and 33528 for 24 to 8. Swapping them
    ''' reverses the conversion.
    ''' </summary>
    Public Const CMD_RASTER8TO24 As Integer = 33529 'Conversione immagine raster
    Public Const CMD_RASTER24TO8 As Integer = 33528 'Conversione immagine raster
    Public Const CMD_RASTER8TO1 As Integer = 33189 'Processo di classificazione automatica
    Public Const CMD_RASTERCLIPRECT As Integer = 33196 'Ritaglio immagine raster con Rettangolo
    Public Const CMD_RASTERCLIPOLY As Integer = 33187 'Ritaglio immagine raster con poligono
    Public Const CMD_RASTEREDGE As Integer = 33294 'Edge detection in finestra asciu
    Public Const CMD_RASTERTHIN As Integer = 33199 'Thinning detection
    Public Const CMD_RASTER2LINE As Integer = 33200 'Conversione Rastert vettore
    Public Const CMD_RASTER2POLY As Integer = 33543 'Conversione Raster vettore
    Public Const CMD_RASTERDEL As Integer = 33045 'Cancellazione raster
    Public Const CMD_RASTERSAVEAS As Integer = 33046

    ''' <summary>
    ''' The edit commands sit far above the 32768 to 33690 range used by the rest of the list. Keep
    ''' these values exactly as they are.
    ''' </summary>
    Public Const CMD_UNDO As Integer = 57643
    Public Const CMD_REDO As Integer = 57644
    Public Const CMD_CUT As Integer = 57635
    Public Const CMD_COPY As Integer = 57634
    Public Const CMD_PASTE As Integer = 57637
    Public Const CMD_CANC As Integer = 32819

    Public Const CMD_THEMESHOW As Integer = 32850
    Public Const CMD_THEMEHIDE As Integer = 32851
    Public Const CMD_PROJECTSTATUS As Integer = 32781
    Public Const CMD_PROJECTPROPERTIES As Integer = 33083
    Public Const CMD_THEMEOPTIONS As Integer = 32782
    Public Const CMD_BACKCOLOR As Integer = 33490

    ''' <summary>
    ''' Polygons, arcs and points each have their own add, delete, delete-all, symbol, table and
    ''' save-as codes. The same action on another geometry type has a different number.
    ''' </summary>
    Public Const CMD_POLYADD As Integer = 33025
    Public Const CMD_POLYWAND As Integer = 33612
    Public Const CMD_POLYWANDSETTINGS As Integer = 33613
    Public Const CMD_POLYADDVERTEX As Integer = 33026
    Public Const CMD_POLYDELVERTEX As Integer = 33027
    Public Const CMD_POLYSPLIT As Integer = 33028
    Public Const CMD_POLYMERGE As Integer = 33029
    Public Const CMD_POLYDEL As Integer = 33032
    Public Const CMD_POLYDELALL As Integer = 33033
    Public Const CMD_POLYSYMBOL As Integer = 33015
    Public Const CMD_POLYSYMBOLOVER As Integer = 33680
    Public Const CMD_POLYDEFTABLE As Integer = 33020
    Public Const CMD_POLYSHOWTABLE As Integer = 33021
    Public Const CMD_POLYSAVEAS As Integer = 33034

    Public Const CMD_ARCADD As Integer = 32783
    Public Const CMD_ARCADDVERTEX As Integer = 32818
    Public Const CMD_ARCDELVERTEX As Integer = 32887
    Public Const CMD_ARCSPLIT As Integer = 32840
    Public Const CMD_ARCMERGESELARCS As Integer = 33316
    Public Const CMD_ARCFLIP As Integer = 33320
    Public Const CMD_ARCDEL As Integer = 32784
    Public Const CMD_ARCDELALL As Integer = 32822
    Public Const CMD_ARCSYMBOL As Integer = 33012
    Public Const CMD_ARCDEFTABLE As Integer = 32837
    Public Const CMD_ARCSHOWTABLE As Integer = 32931
    Public Const CMD_ARCSAVEAS As Integer = 32787

    Public Const CMD_POINTADD As Integer = 32789
    Public Const CMD_POINTDEL As Integer = 32790
    Public Const CMD_POINTDELALL As Integer = 32823
    Public Const CMD_POINTSYMBOL As Integer = 33013
    Public Const CMD_POINTDEFTABLE As Integer = 32838
    Public Const CMD_POINTSHOWTABLE As Integer = 32932
    Public Const CMD_POINTSAVEAS As Integer = 32792

    Public Const CMD_TOPOCLEANARCS As Integer = 33246
    Public Const CMD_TOPOCLEANPOL As Integer = 33527
    Public Const CMD_TOPOLABELERRORS As Integer = 33023
    Public Const CMD_TOPOCENTROIDLABEL As Integer = 33244
    Public Const CMD_TOPODELSMALLPOL As Integer = 33245
    Public Const CMD_TOPOGENERALIZE As Integer = 32888
    Public Const CMD_TOPOUNSPLITARCS As Integer = 32841
    Public Const CMD_TOPODISSOLVEPOL As Integer = 33295
    Public Const CMD_TOPOPOLY2ARCPTS As Integer = 33024
    Public Const CMD_TOPODANGLEAUTO As Integer = 33198
    Public Const CMD_TOPODANGLEMANUAL As Integer = 33197
    Public Const CMD_PAGESETUP As Integer = 32894
    Public Const CMD_DEFAULTCOLORS As Integer = 32779

    ''' <summary>
    ''' This is a separate code from CMD_IDENTIFY (33374), and the two are not interchangeable.
    ''' </summary>
    Public Const CMD_SETSTATOIDENTIFY As Integer = 32770

    ''' <summary>
    ''' The theme codes 32922 to 32925 are not in name order: NEW is 32922, DEL 32923, PROPERTIES
    ''' 32924 and ADD 32925.
    ''' </summary>
    Public Const CMD_THEMEPROPERTIES As Integer = 32924 'Theme/Properties
    Public Const CMD_SELECTACTIVETHEME As Integer = 33061 'Theme/Select ActiveTheme
    Public Const CMD_THEMENEW As Integer = 32922
    Public Const CMD_THEMEADD As Integer = 32925
    Public Const CMD_THEMEDEL As Integer = 32923
    Public Const CMD_THEMESAV As Integer = 33018
    ' QuareLio Enterprise
    Public Const CMD_MULTIRASTERCOMBINATION As Integer = 33663
    ''' <summary>
    ''' In this block CMD_RASTERS_ARITHMETIC (33675) breaks the ascending run, and 33667, 33672 and
    ''' 33674 are not assigned in this module.
    ''' </summary>
    Public Const CMD_RASTER_CAPTURE As Integer = 33664
    Public Const CMD_RASTERS_ARITHMETIC As Integer = 33675
    Public Const CMD_RASTER_SEGMENTATION As Integer = 33665
    Public Const CMD_RASTER_CLASSIFY As Integer = 33666
    Public Const CMD_POLYGON_CLUSTER As Integer = 33668
    Public Const CMD_RASTER_TO_POLYGONS As Integer = 33669
    Public Const CMD_POLYGON_CLASSIFY_OBJECT As Integer = 33670
    Public Const CMD_POLYGON_CLASSIFY_PIXEL As Integer = 33671
    Public Const CMD_CHANGE_DETECTION_PIXEL As Integer = 33673
    Public Const CMD_DOT_GRID As Integer = 33676
    Public Const CMD_SMART_LABELING As Integer = 33677
    Public Const CMD_PATTERN_RECOGNITION As Integer = 33678
    Public Const CMD_CROSS_CORRELATION As Integer = 33679
    ''' <summary>
    ''' The Google commands take the consecutive codes 33685 to 33690.
    ''' </summary>
    Public Const CMD_GOOGLE_INTERFACE As Integer = 33685
    Public Const CMD_GOOGLE_TRANSPARENT As Integer = 33686
    Public Const CMD_GOOGLE_ALPHA As Integer = 33687
    Public Const CMD_GOOGLE_FIND As Integer = 33688
    Public Const CMD_GOOGLE_ALPHALESS As Integer = 33689
    Public Const CMD_GOOGLE_ALPHAMORE As Integer = 33690

End Module
