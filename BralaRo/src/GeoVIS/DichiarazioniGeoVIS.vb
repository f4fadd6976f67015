' Declares the shared module state and the data classes behind the application's settings, menus,
' toolbars, change statistics and raster metadata, plus the enums that name interfaces, theme
' layers, feature kinds, report template tokens and visibility modes. Under Option Compare Text
' every string comparison in this file ignores case, including the "=" and "<>" tests and the
' Select Case matches. SettingsClass derives interface names, ini paths and project folders from
' the values assigned to it, and some of its setters and getters create directories on disk.
' ToolbarClass.AddTool asks Settings.GeneralToolsHide whether to skip a tool, and that method
' reads the module collections AppToolsHide and AppToolsFRAhide, so Settings and both collections
' must exist before any toolbar is filled. RasterInfo gets its values from a request sent through
' MainForm.ShArcMF and parses the space-separated reply.
Option Compare Text
Option Explicit On

#Region " Imports "

Imports SisGeoUtil

#End Region

Namespace GeoVIS

''' <summary>
''' Module members are shared across the namespace. None of the fields below is assigned in this
''' file, so each Collection and object stays Nothing until other code creates it.
''' </summary>
Module DichiarazioniGeoVIS

#Region " Costanti "

  ''' <summary>
  ''' ToolbarClass.AddTool calls Settings.GeneralToolsHide, so this instance must be set before any
  ''' tool is added.
  ''' </summary>
  Public Settings As SettingsClass
  Public FuncsAll As Microsoft.VisualBasic.Collection
  Public ToolbarAll As Microsoft.VisualBasic.Collection
  ''' <summary>
  ''' GeneralToolsHide tests this with Collection.Contains, which looks up keys rather than stored
  ''' values, so hidden commands must be added with the command as key.
  ''' </summary>
  Public AppToolsHide As Microsoft.VisualBasic.Collection
  ''' <summary>
  ''' It is consulted only when Settings.AppInterface is FRA, and it is checked in addition to
  ''' AppToolsHide, not instead of it.
  ''' </summary>
  Public AppToolsFRAhide As Microsoft.VisualBasic.Collection
  Public ToolbarUsed As Microsoft.VisualBasic.Collection
  Public ClassStatList As Microsoft.VisualBasic.Collection
  Public GlobalStat As GlobalStatistics
  Public YearsList As Microsoft.VisualBasic.Collection
  ''' <summary>
  ''' The SettingsClass.InterfaceType setter writes Pro.AppName, so Pro must be assigned before that
  ''' setter runs or the assignment fails on Nothing.
  ''' </summary>
  Public Pro As GeoVISpro
  Public FlagPRO As Boolean
  Public RubberSize As String
  Public Dot2SegSingle As String
  Public Dot2SegMixed As String
  Public FlagSymbologyEdited As Boolean
  Public FlagShowSelectionLimit As Boolean
  Public AllowNormalSymbEditWhenVelmelinIsSet As Boolean
  Public PositionWinThemes As System.Drawing.Point
  Public PositionSetCoverByTemplate As System.Drawing.Point
  Public PositionVelmelinLegend As System.Drawing.Point
  Public PositionSetCoverBySample As System.Drawing.Point

  ''' <summary>
  ''' The AppInterface setter maps each of these four values to an interface name and an ini file
  ''' name. Any other numeric value clears both.
  ''' </summary>
  Public Enum InterfaceType
    GeoVIS = 0
    MAP = 1
    MadCat = 2
    FRA = 3
  End Enum

  Public Enum ThemeActivationType
    Direct = 0
    ByCombo = 1
    AskUser = 2
  End Enum

  ''' <summary>
  ''' TAU_Poly and TAU_raster reuse the values 1 and 2, so code that branches on the value cannot
  ''' tell them apart from MainLayer and SamplesLayer.
  ''' </summary>
  Public Enum ThemeType
    Current = 0
    MainLayer = 1
    SamplesLayer = 2
    ExtraLayer = 3
    ReferenceLayer = 4
    Other = 9
    TAU_Poly = MainLayer
    TAU_raster = SamplesLayer
  End Enum

  ''' <summary>
  ''' Points is 0 here but Polygons is 0 in FeatureTypeToDel and FeatureTypeToSel, so converting
  ''' between these enums by integer value maps Points to Polygons.
  ''' </summary>
  Public Enum FeatureType
    Points = 0
    Arcs = 1
    Polygons = 2
  End Enum

  Public Enum FeatureTypeToDel
    Polygons = 0
    Points = 1
    Arcs = 2
    Auto = 3
  End Enum

  Public Enum FeatureTypeToSel
    Polygons = 0
    Points = 1
    Arcs = 2
    Auto = 3
  End Enum

  Public Enum GoogleMode
    GoogleInterface = 0
    ShArcInterface = 1
  End Enum
  
  ''' <summary>
  ''' Tokens come in Begin/End pairs where End = Begin + 1, and each group starts at a multiple of
  ''' ten. Processing (98) and ErrorFound (99) lie outside every pair range.
  ''' </summary>
  Public Enum ReportToken
    Normal = 0
    LoopYearsBegin = 10
    LoopYearsEnd = 11
    IfYears2Begin = 12
    IfYears2End = 13
    IfYears3Begin = 14
    IfYears3End = 15
    IfYears4Begin = 16
    IfYears4End = 17
    IfPersistentBegin = 20
    IfPersistentEnd = 21
    LoopClassesBegin = 30
    LoopClassesEnd = 31
    IfClassPersistentBegin = 40
    IfClassPersistentEnd = 41
    IfClassYears2Begin = 42
    IfClassYears2End = 43
    IfClassYears3Begin = 44
    IfClassYears3End = 45
    IfClassYears4Begin = 46
    IfClassYears4End = 47
    LoopMatConfBegin = 50
    LoopMatConfEnd = 51
    IfMatConfYears2Begin = 52
    IfMatConfYears2End = 53
    IfMatConfYears3Begin = 54
    IfMatConfYears3End = 55
    IfMatConfYears4Begin = 56
    IfMatConfYears4End = 57
    Processing = 98
    ErrorFound = 99
    
  End Enum

  Public Enum VisibilityCompTypeGet
    All = 0
    Points = 1
    Arcs = 2
    Polygons = 3
    Raster = 9
  End Enum

  ''' <summary>
  ''' Values 0 through 9 match VisibilityCompTypeGet one for one, so a Get value cast to this type
  ''' keeps its meaning. Values 10 to 12 exist only for setting.
  ''' </summary>
  Public Enum VisibilityCompTypeSet
    All = 0
    Points = 1
    Arcs = 2
    Polygons = 3
    Raster = 9
    RasterHideOther = 10
    RGBcombination = 11
    RasterNone = 12
  End Enum

#End Region

#Region " Strutture "

  ''' <summary>
  ''' One instance holds the application paths, the interface choice and the current project and
  ''' layer names. Its constructor needs MainForm.ShArcMF to be available.
  ''' </summary>
  Public Class SettingsClass
    'Per modificare aspetto menu
    Public ToolMenuColorActive As Color = Drawing.Color.Red
    Public ToolMenuColorDefault As Color = Drawing.Color.Black
    Public ToolMenuColorGreyed As Color = System.Drawing.Color.LightGray

    Private tAppNameInterface As String
    ''' <summary>
    ''' tAppName is fixed at declaration. The read-only AppName exposes it, and the constructor uses
    ''' it to build tDirHelp.
    ''' </summary>
    Private tAppName As String = "GLCN MadCat"
    Private tAppTitle As String
    Private tAppDescription As String
    Private tAppIcon As System.Drawing.Icon
    ''' <summary>
    ''' tAppInterface and tInterfaceType are separate fields set through AppInterface and
    ''' InterfaceType. Setting one does not update the other.
    ''' </summary>
    Private tAppInterface As DichiarazioniGeoVIS.InterfaceType
    Private tAppInterfaceName As String
    Private tAppInterfaceIniFile As String
    Private tDirSupport As String
    Private tDirImages As String
    Private tDirHelp As String
    Private tDirTemp As String
    Private tHtmlBaseFontSize As String
    Private tHtmlBaseFontSizeSmall As String
    Private tFontActionsTreeTitle As Font
    'Proprieta' temi
    Private tProjectPath As String
    Private tProjectFolder As String
    Private tProjectParent As String
    Private tLayerMain As String
    Private tLayerSamples As String
    Private tLayerExtra As String
    Private tLayerSegmentatedRaster As String
    Private tLayerClassifiedRaster As String
    Private tInterfaceType As DichiarazioniGeoVIS.InterfaceType
    Private tROIcurrent As String
    Private tCURcurrent As String
    ''' <summary>
    ''' The list is created with the instance, but the CURlist setter can replace it with another
    ''' collection or with Nothing.
    ''' </summary>
    Private tCURlist As New Microsoft.VisualBasic.Collection
    Private tCURid As Long
    'Fino a 100 Memo -  Colore, Insieme di punti
    Private tNumMemo As Integer

    Private tMacroTNL As String = ""

    'Proprieta' temi
    Private tGeneralThemes As ThemesPRO.ThemesGeneral

    'OLD
    Private tUseAdditionalSymbology As Boolean = False

    Public Property AppNameInterface As String
      Get
        Return tAppNameInterface
      End Get
      Set(ByVal newAppNameInterface As String)
        tAppNameInterface = newAppNameInterface
      End Set
    End Property

    Public ReadOnly Property AppName As String
      Get
        Return tAppName
      End Get
    End Property

    Public Property AppTitle As String
      Get
        Return tAppTitle
      End Get
      Set(ByVal newAppTitle As String)
        tAppTitle = newAppTitle
      End Set
    End Property

    Public Property AppDescription As String
      Get
        Return tAppDescription
      End Get
      Set(ByVal newAppDescription As String)
        tAppDescription = newAppDescription
      End Set
    End Property

    Public Property AppIcon As Icon
      Get
        Return tAppIcon
      End Get
      Set(ByVal newAppIcon As Icon)
        tAppIcon = newAppIcon
      End Set
    End Property

    ''' <summary>
    ''' Each assignment recomputes the name and the ini path. For example, MadCat yields "MaDCAT"
    ''' and StartupPath &amp; "\MaDCAT.ini", while a value outside the enum clears both fields to
    ''' String.Empty.
    ''' </summary>
    Public Property AppInterface As DichiarazioniGeoVIS.InterfaceType
      Get
        Return tAppInterface
      End Get
      Set(ByVal newInterfaceType As DichiarazioniGeoVIS.InterfaceType)
        tAppInterface = newInterfaceType
        Select Case newInterfaceType
          Case InterfaceType.MadCat
            tAppInterfaceName = "MaDCAT"
            tAppInterfaceIniFile = Application.StartupPath & "\" & tAppInterfaceName & ".ini"
          Case InterfaceType.GeoVIS
            tAppInterfaceName = "GeoVIS"
            tAppInterfaceIniFile = Application.StartupPath & "\" & tAppInterfaceName & ".ini"
          Case InterfaceType.MAP
            tAppInterfaceName = "MAP"
            tAppInterfaceIniFile = Application.StartupPath & "\" & tAppInterfaceName & ".ini"
          Case InterfaceType.FRA
            tAppInterfaceName = "FRA"
            tAppInterfaceIniFile = Application.StartupPath & "\" & tAppInterfaceName & ".ini"
          Case Else
            tAppInterfaceName = String.Empty
            tAppInterfaceIniFile = String.Empty
        End Select
      End Set
    End Property

    Public ReadOnly Property AppInterfaceName As String
      Get
        Return tAppInterfaceName
      End Get
    End Property

    Public ReadOnly Property AppInterfaceIniFile As String
      Get
        Return tAppInterfaceIniFile
      End Get
    End Property

    ''' <summary>
    ''' Returns True when Cmd is a key in AppToolsHide, or when the interface is FRA and Cmd is a
    ''' key in AppToolsFRAhide. A command listed only in the FRA collection gives True under FRA and
    ''' False under MAP. Both collections must be non-Nothing for the checks that run.
    ''' </summary>
    Public Function GeneralToolsHide(ByVal Cmd As String) As Boolean
      Dim FlagOut As Boolean = False
      If DichiarazioniGeoVIS.AppToolsHide.Contains(Cmd) Then FlagOut = True
      If AppInterface = InterfaceType.FRA Then
        If DichiarazioniGeoVIS.AppToolsFRAhide.Contains(Cmd) Then FlagOut = True
      End If
      Return FlagOut
    End Function

    Public Property DirSupport As String
      Get
        Return tDirSupport
      End Get
      Set(ByVal Value As String)
        tDirSupport = Value
      End Set
    End Property

    Public Property DirImages As String
      Get
        Return tDirImages
      End Get
      Set(ByVal Value As String)
        tDirImages = Value
      End Set
    End Property

    ''' <summary>
    ''' The path is rebuilt from StartupPath on every read and ends with a backslash.
    ''' </summary>
    Public ReadOnly Property DirHelp As String
      Get
        Return Application.StartupPath & "\..\Help\GLCN MadCat\"
      End Get
    End Property

    ''' <summary>
    ''' Reading this property creates the folder under My Documents when it is missing, so each read
    ''' may touch the file system.
    ''' </summary>
    Public ReadOnly Property DirUserData As String
      Get
        Dim outDir As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\GLCN MadCat\"
        If Not System.IO.Directory.Exists(outDir) Then My.Computer.FileSystem.CreateDirectory(outDir)
        Return outDir
      End Get
    End Property

    Public Property DirTemp As String
      Get
        Return tDirTemp
      End Get
      Set(ByVal newDirTemp As String)
        tDirTemp = newDirTemp
      End Set
    End Property

    ''' <summary>
    ''' A blank prefix falls back to "tmpGV", though a non-blank prefix is used untrimmed. Every dot
    ''' is removed from the extension, so ".csv" becomes "csv" and "tar.gz" becomes "targz", and an
    ''' empty result becomes "tmp". The name is the prefix plus Int(10000 * Rnd()), a number from 0
    ''' to 9999. With prefix "rep", extension ".html" and Rnd 0.12345, the name is "rep1234.html".
    ''' The loop draws again while that file exists. The file is not created here, so two callers
    ''' can receive the same name if neither writes the file in between.
    ''' </summary>
    Public ReadOnly Property FileTemp(Optional ByVal aPrefix As String = "tmpGV", Optional ByVal anExt As String = ".tmp") As String
      Get
        If Trim(aPrefix).Length <= 0 Then aPrefix = "tmpGV"
        anExt = Trim(anExt.Replace(".", ""))
        If anExt.Length <= 0 Then anExt = "tmp"

        Dim outFile As String
        Call Randomize(Now.Millisecond)
        outFile = DirTemp & "\" & aPrefix & CStr(Int(10000 * Rnd())) & "." & anExt
        Do While System.IO.File.Exists(outFile)
          outFile = DirTemp & "\" & aPrefix & CStr(Int(10000 * Rnd())) & "." & anExt
        Loop
        Return System.IO.Path.GetFullPath(outFile)
      End Get
    End Property

    Public Property HtmlBaseFontSize As String
      Get
        Return tHtmlBaseFontSize
      End Get
      Set(ByVal Value As String)
        tHtmlBaseFontSize = Value
      End Set
    End Property

    Public Property HtmlBaseFontSizeSmall As String
      Get
        Return tHtmlBaseFontSizeSmall
      End Get
      Set(ByVal Value As String)
        tHtmlBaseFontSizeSmall = Value
      End Set
    End Property

    Public ReadOnly Property FontActionsTreeTitle As Font
      Get
        Return tFontActionsTreeTitle
      End Get
    End Property

    ''' <summary>
    ''' Assigning "" or Nothing clears both derived folders, because Nothing equals "" in a VB
    ''' string comparison. Otherwise "D:\work\site.prj" gives the parent "D:\work" and the project
    ''' folder "D:\work\site", and both directories are created. Assigning ProjectFolder or
    ''' ProjectParent directly afterwards overrides these values without creating anything.
    ''' </summary>
    Public Property ProjectPath As String
      Get
        Return tProjectPath
      End Get
      Set(ByVal newProjectPath As String)
        tProjectPath = newProjectPath
        If tProjectPath = "" Then
          tProjectParent = ""
          tProjectFolder = ""
        Else
          tProjectParent = IO.Path.GetDirectoryName(tProjectPath)
          IO.Directory.CreateDirectory(tProjectParent)
          tProjectFolder = IO.Path.GetDirectoryName(tProjectPath) & "\" & IO.Path.GetFileNameWithoutExtension(tProjectPath)
          IO.Directory.CreateDirectory(tProjectFolder)
        End If
      End Set
    End Property

    Public Property ProjectFolder As String
      Get
        Return tProjectFolder
      End Get
      Set(ByVal newProjectFolder As String)
        tProjectFolder = newProjectFolder
      End Set
    End Property

    Public Property ProjectParent As String
      Get
        Return tProjectParent
      End Get
      Set(ByVal newProjectParent As String)
        tProjectParent = newProjectParent
      End Set
    End Property

    Public Property LayerMain As String
      Get
        Return tLayerMain
      End Get
      Set(ByVal newLayerMain As String)
        tLayerMain = newLayerMain
      End Set
    End Property

    Public Property LayerSamples As String
      Get
        Return tLayerSamples
      End Get
      Set(ByVal newLayerSamples As String)
        tLayerSamples = newLayerSamples
      End Set
    End Property

    Public Property LayerExtra As String
      Get
        Return tLayerExtra
      End Get
      Set(ByVal newLayerExtra As String)
        tLayerExtra = newLayerExtra
      End Set
    End Property

    Public Property LayerSegmentatedRaster As String
      Get
        Return tLayerSegmentatedRaster
      End Get
      Set(ByVal newSegmentedRaster As String)
        tLayerSegmentatedRaster = newSegmentedRaster
      End Set
    End Property

    Public Property LayerClassifiedRaster As String
      Get
        Return tLayerClassifiedRaster
      End Get
      Set(ByVal newClassifiedRaster As String)
        tLayerClassifiedRaster = newClassifiedRaster
      End Set
    End Property

    ''' <summary>
    ''' The switch sets Pro.AppName only for MadCat, GeoVIS and MAP. FRA and other values leave it
    ''' unchanged, and Pro must not be Nothing when one of the three cases matches.
    ''' </summary>
    Public Property InterfaceType As InterfaceType
      Get
        Return tInterfaceType
      End Get
      Set(ByVal newInterfaceType As InterfaceType)
        tInterfaceType = newInterfaceType
        Select Case tInterfaceType
          Case DichiarazioniGeoVIS.InterfaceType.MadCat
            Pro.AppName = "MADCAT"
          Case DichiarazioniGeoVIS.InterfaceType.GeoVIS
            Pro.AppName = "GEOVIS"
          Case DichiarazioniGeoVIS.InterfaceType.MAP
            Pro.AppName = "MAP"
        End Select
      End Set
    End Property

    Public Property ROIcurrent As String
      Get
        Return tROIcurrent
      End Get
      Set(ByVal newROIcurrent As String)
        tROIcurrent = newROIcurrent
      End Set
    End Property

    Public Property CURcurrent As String
      Get
        Return tCURcurrent
      End Get
      Set(ByVal newCURcurrent As String)
        tCURcurrent = newCURcurrent
      End Set
    End Property

    Public Property CURlist As Microsoft.VisualBasic.Collection
      Get
        Return tCURlist
      End Get
      Set(ByVal newCURlist As Microsoft.VisualBasic.Collection)
        tCURlist = newCURlist
      End Set
    End Property

    Public Property CURid As Long
      Get
        Return tCURid
      End Get
      Set(ByVal newCURid As Long)
        tCURid = newCURid
      End Set
    End Property

    ''' <summary>
    ''' The setter converts with CInt, so non-numeric text throws, and "2.5" becomes 2 because CInt
    ''' rounds halves to the even number.
    ''' </summary>
    Public Property NumMemo As String
      Get
        Return CStr(tNumMemo)
      End Get
      Set(ByVal Value As String)
        tNumMemo = CInt(Value)
      End Set
    End Property
    
    Public Property MacroTNL As String
      Get
        Return tMacroTNL
      End Get
      Set(ByVal newMacroTNL As String)
        tMacroTNL = newMacroTNL
      End Set
    End Property

    ''' <summary>
    ''' The instance returned here is built once in the constructor and is never replaced, because
    ''' no setter exists.
    ''' </summary>
    Public Function GeneralThemes() As ThemesPRO.ThemesGeneral
      Return tGeneralThemes
    End Function

    Public Property UseAdditionalSymbology As Boolean
      Get
        Return tUseAdditionalSymbology
      End Get
      Set(ByVal newUseAdditionalSymbology As Boolean)
        tUseAdditionalSymbology = newUseAdditionalSymbology
      End Set
    End Property

    ''' <summary>
    ''' Support and image folders start as the same path. The temp folder is the system temp path
    ''' followed by the product name and version run together, and it is created if missing.
    ''' Building tGeneralThemes last requires MainForm.ShArcMF to exist when Settings is
    ''' constructed.
    ''' </summary>
    Public Sub New()
      tDirSupport = Application.StartupPath & "\..\Support\"
      tDirImages = Application.StartupPath & "\..\Support\"
      tDirHelp = Application.StartupPath & "\..\Help\" & tAppName & "\"

      tDirTemp = System.IO.Path.GetTempPath() & Application.ProductName & Application.ProductVersion & "\"
      Dim FolderInfoTemp As New System.IO.DirectoryInfo(tDirTemp)
      If Not FolderInfoTemp.Exists Then FolderInfoTemp.Create()

      HtmlBaseFontSize = "2"
      HtmlBaseFontSizeSmall = "-2"

      tNumMemo = 10
      tFontActionsTreeTitle = New Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)

      tGeneralThemes = New ThemesPRO.ThemesGeneral(MainForm.ShArcMF)
    End Sub

    ''' <summary>
    ''' Maps a displayed theme name taken from the resource strings to a fixed internal layer name,
    ''' and returns "" for anything else. Matching ignores case under Option Compare Text, and if
    ''' two resource strings are equal, the first Case wins.
    ''' </summary>
    Public ReadOnly Property RealTheme(ByVal DisplayedTheme As String) As String
      Get
        Select Case DisplayedTheme
          Case My.Resources.Resources.ThemeMadCatMainLayer
            Return "MainLayer"
          Case My.Resources.Resources.ThemeMadCatSamplesLayer
            Return "SamplesLayer"
          Case My.Resources.Resources.ThemeMadCatExtraLayer
            Return "ExtraLayer"
          Case Else
            Return ""
        End Select
      End Get
    End Property
  End Class

  ''' <summary>
  ''' Describes one menu command. The title and tooltip fall back to simpler values when they are
  ''' empty.
  ''' </summary>
  Public Class FuncClass
    #Region " Variabili di classe "
    ''' <summary>
    ''' Set to the first four characters of the command, uppercased, so "fileOpen" gives "FILE". A
    ''' command shorter than four characters is used whole.
    ''' </summary>
    Private tFamiglia As String
    Private tCmd As String
    Private tTitolo As String
    Private tTooltip As String
    Private tShortCut As Long
    Private tGruppoExcl As String
    Private tPath As String
    #End Region

    #Region " Proprieta' "
    Public Property Famiglia() As String
      Get
        Return tFamiglia
      End Get
      Set(ByVal newFamiglia As String)
        tFamiglia = newFamiglia
      End Set
    End Property

    Public Property Cmd() As String
      Get
        Return tCmd
      End Get
      Set(ByVal newCmd As String)
        tCmd = newCmd
      End Set
    End Property

    ''' <summary>
    ''' The fallback order is title, then command, then "".
    ''' </summary>
    Public Property Titolo() As String
      Get
        If tTitolo <> "" Then
          Return tTitolo
        Else
          If tCmd <> "" Then
            Return tCmd
          Else
            Return ""
          End If
        End If
      End Get
      Set(ByVal newTitolo As String)
        tTitolo = newTitolo
      End Set
    End Property

    ''' <summary>
    ''' The fallback order is tooltip, then title, then command, then "".
    ''' </summary>
    Public Property Tooltip() As String
      Get
        If tTooltip <> "" Then
          Return tTooltip
        Else
          If tTitolo <> "" Then
            Return tTitolo
          Else
            If tCmd <> "" Then
              Return tCmd
            Else
              Return ""
            End If
          End If
        End If
      End Get
      Set(ByVal newTooltip As String)
        tTooltip = newTooltip
      End Set
    End Property

    ''' <summary>
    ''' The Long value is exposed as text. CLng throws on non-numeric input, including "".
    ''' </summary>
    Public Property ShortCut() As String
      Get
        Return CStr(tShortCut)
      End Get
      Set(ByVal Value As String)
        tShortCut = CLng(Value)
      End Set
    End Property

    Public Property GruppoExcl() As String
      Get
        Return tGruppoExcl
      End Get
      Set(ByVal newGruppoExcl As String)
        tGruppoExcl = newGruppoExcl
      End Set
    End Property

    Public Property Path() As String
      Get
        Return tPath
      End Get
      Set(ByVal newPath As String)
        tPath = newPath
      End Set
    End Property
    #End Region

    #Region " Eventi di classe "
    ''' <summary>
    ''' The command is uppercased for Cmd, but the title fallback and Path keep it as passed in.
    ''' New("fileOpen", "", "", 0, "") gives Cmd "FILEOPEN", Titolo and Tooltip "fileOpen", and
    ''' Famiglia "FILE". The exclusion group is trimmed and uppercased.
    ''' </summary>
    Public Sub New(ByVal newCmd As String, ByVal newTitolo As String, ByVal newTooltip As String, ByVal newShortcut As Long, ByVal newGruppoExcl As String)
      newTitolo = Trim(newTitolo)
      newTooltip = Trim(newTooltip)
      newGruppoExcl = UCase(Trim(newGruppoExcl))

      tFamiglia = UCase(Left(newCmd, 4))
      tCmd = UCase(newCmd)
      newTitolo = Trim(newTitolo)
      If newTitolo <> "" Then tTitolo = newTitolo Else tTitolo = newCmd
      If newTooltip <> "" Then tTooltip = newTooltip Else tTooltip = tTitolo
      tShortCut = newShortcut
      tGruppoExcl = newGruppoExcl
      tPath = newCmd
    End Sub

    ''' <summary>
    ''' With FlagForce, all four values are overwritten, even with blanks. Without it, a value is
    ''' filled only while it is empty or still a default. The tooltip counts as default when it
    ''' equals the old title, and the title counts as default when it equals the command, ignoring
    ''' case. The tooltip test runs before the title changes. So a title and tooltip of "fileOpen",
    ''' edited with title "Open" and an empty tooltip, end with title "Open" and tooltip "fileOpen".
    ''' </summary>
    Public Sub Edit(ByVal newCmd As String, ByVal newTitolo As String, ByVal newTooltip As String, ByVal newShortcut As Long, ByVal newGruppoExcl As String, ByVal FlagForce As Boolean)
      newTitolo = Trim(newTitolo)
      newTooltip = Trim(newTooltip)
      newGruppoExcl = UCase(Trim(newGruppoExcl))

      If FlagForce = True Then
        tTitolo = newTitolo
        tTooltip = newTooltip
        tShortCut = newShortcut
        tGruppoExcl = newGruppoExcl
      Else
        If newTooltip <> "" And (tTooltip = "" Or tTooltip = tTitolo) Then tTooltip = newTooltip
        If newTitolo <> "" And (tTitolo = "" Or tTitolo = tCmd) Then tTitolo = newTitolo
        If tTooltip = "" Then tTooltip = tTitolo
        ' A shortcut is taken only when none is set yet and the new one is positive.
        If newShortcut > 0 And tShortCut = 0 Then tShortCut = newShortcut
        If newGruppoExcl <> "" And tGruppoExcl = "" Then tGruppoExcl = newGruppoExcl
      End If
    End Sub
    #End Region
  End Class

  ''' <summary>
  ''' Holds a named toolbar and its ordered tool commands, with separators stored as "#SEP#".
  ''' </summary>
  Public Class ToolbarClass
    #Region " Variabili di classe "
    Private tNome As String
    Private tTitolo As String
    Public Tools() As String
    #End Region

    #Region " Proprietà "
    Public Property Nome() As String
      Get
        Return tNome
      End Get
      Set(ByVal newNome As String)
        tNome = newNome
      End Set
    End Property

    Public Property Titolo() As String
      Get
        Return tTitolo
      End Get
      Set(ByVal newTitolo As String)
        tTitolo = newTitolo
      End Set
    End Property
    #End Region

    #Region " Eventi di classe "
    Public Sub New(ByVal newToolbarNome As String, ByVal newToolbarTitolo As String)
      tNome = UCase(Trim(newToolbarNome))
      tTitolo = newToolbarTitolo
      ' The array starts with indexes 0 and 1. Each later addition grows it by one and writes at
      ' the new UBound - 1. Entries therefore fill index 1 upward, while index 0 and the last
      ' index stay Nothing, so readers of Tools must skip empty slots.
      ReDim Tools(1)
    End Sub

    Public Sub AddTool(ByVal newTool As String)
      ' A hidden command is skipped silently, and added commands are uppercased. Settings and the
      ' hide collections must already exist.
      If Settings.GeneralToolsHide(newTool) = False Then
        ReDim Preserve Tools(UBound(Tools) + 1)
        Tools(UBound(Tools) - 1) = UCase(newTool)
      End If
    End Sub

    ''' <summary>
    ''' Separators use the same grow-then-write-at-UBound-1 pattern and are never filtered by
    ''' GeneralToolsHide.
    ''' </summary>
    Public Sub AddSeparator()
      Dim i As Long
      i = UBound(Tools) + 1
      ReDim Preserve Tools(i)
      Tools(i - 1) = "#SEP#"
    End Sub
    #End Region
  End Class

  ''' <summary>
  ''' Records a menu or tool item together with its state before a change, so the caller can restore
  ''' that state later.
  ''' </summary>
  Public Class ToolMenuChecked
    #Region " Variabili di classe "
    Public ToolMenu As Object
    Public Cmd As String
    Public Tipo As String
    Public PreviousCheckedStatus As Object
    Public PreviousEnabledStatus As Boolean
    #End Region

    ''' <summary>
    ''' ToolMenu may be a plain command string or any object with a Name member, which is read
    ''' late-bound. Either way Cmd is uppercased. PreviousCheckedStatus starts as Nothing, and
    ''' PreviousEnabledStatus starts as True.
    ''' </summary>
    Public Sub New(ByRef newToolMenu As Object, ByVal newTipo As String)
      ToolMenu = newToolMenu
      If TypeOf newToolMenu Is String Then
        Cmd = UCase(newToolMenu)
      Else
        Cmd = UCase(ToolMenu.Name)
      End If
      Tipo = UCase(newTipo)
      PreviousEnabledStatus = True
    End Sub
  End Class

  ''' <summary>
  ''' Per-class accumulator for areas and polygon counts over up to four years. Areas are Double,
  ''' counts are Long and annual rates are Single.
  ''' </summary>
  Public Class ClassStatistics
    Public ClassName As String
    Public ClassCode As String
    Public ClassUserLabel As String
    Public ClassUserDescr As String
    Public ClassCounter As Long
    Public WeightArea As Double
    Public WeightAreaPerc As Double
    Public WeightPols As Long
    Public WeightPolsPerc As Double
    Public AreaVariable As Double
    Public PolsVariable As Long
    Public AreaLost As Double
    Public PolsLost As Long
    Public AreaUnChanged As Double
    Public PolsUnChanged As Long
    Public AreaNew As Double
    Public PolsNew As Long
    Public AreaTempNew As Double
    Public PolsTempNew As Long
    Public AreaPersistent As Double
    Public PolsPersistent As Long
    Public Year1TotalArea As Double
    Public Year1TotalPols As Long
    Public Year2TotalArea As Double
    Public Year2TotalPols As Long
    Public Year2NewArea As Double
    Public Year2NewPols As Long
    Public Year2LostArea As Double
    Public Year2LostPols As Long
    Public Year2ChangedAreaAnnualRate As Single
    Public Year2ChangedPolsAnnualRate As Single
    Public Year2ChangesFrom As Microsoft.VisualBasic.Collection
    Public Year2ChangesTo As Microsoft.VisualBasic.Collection
    Public Year3TotalArea As Double
    Public Year3TotalPols As Long
    Public Year3NewArea As Double
    Public Year3NewPols As Long
    Public Year3LostArea As Double
    Public Year3LostPols As Long
    Public Year3ChangedAreaAnnualRate As Single
    Public Year3ChangedPolsAnnualRate As Single
    Public Year3ChangesFrom As Microsoft.VisualBasic.Collection
    Public Year3ChangesTo As Microsoft.VisualBasic.Collection
    Public Year4TotalArea As Double
    Public Year4TotalPols As Long
    Public Year4NewArea As Double
    Public Year4NewPols As Long
    Public Year4LostArea As Double
    Public Year4LostPols As Long
    Public Year4ChangedAreaAnnualRate As Single
    Public Year4ChangedPolsAnnualRate As Single
    Public Year4ChangesFrom As Microsoft.VisualBasic.Collection
    Public Year4ChangesTo As Microsoft.VisualBasic.Collection

    ''' <summary>
    ''' ClassCounter and ClassUserDescr are not set here, so they start as 0 and Nothing. Each
    ''' instance gets its own change collections for years 2 to 4, which are never shared between
    ''' classes.
    ''' </summary>
    Public Sub New(ByVal newClassName As String, ByVal newClassCode As String, ByVal newClassUserLabel As String)
      ClassName = newClassName
      ClassCode = newClassCode
      ClassUserLabel = newClassUserLabel
      WeightArea = 0
      WeightAreaPerc = 0
      WeightPols = 0
      WeightPolsPerc = 0
      AreaVariable = 0
      PolsVariable = 0
      AreaLost = 0
      PolsLost = 0
      AreaUnChanged = 0
      PolsUnChanged = 0
      AreaNew = 0
      PolsNew = 0
      AreaTempNew = 0
      PolsTempNew = 0
      AreaPersistent = 0
      PolsPersistent = 0
      Year1TotalArea = 0
      Year1TotalPols = 0
      Year2TotalArea = 0
      Year2TotalPols = 0
      Year2NewArea = 0
      Year2NewPols = 0
      Year2LostArea = 0
      Year2LostPols = 0
      Year2ChangedAreaAnnualRate = 0
      Year2ChangedPolsAnnualRate = 0
      Year2ChangesFrom = New Microsoft.VisualBasic.Collection
      Year2ChangesTo = New Microsoft.VisualBasic.Collection
      Year3TotalArea = 0
      Year3TotalPols = 0
      Year3NewArea = 0
      Year3NewPols = 0
      Year3LostArea = 0
      Year3LostPols = 0
      Year3ChangedAreaAnnualRate = 0
      Year3ChangedPolsAnnualRate = 0
      Year3ChangesFrom = New Microsoft.VisualBasic.Collection
      Year3ChangesTo = New Microsoft.VisualBasic.Collection
      Year4TotalArea = 0
      Year4TotalPols = 0
      Year4NewArea = 0
      Year4NewPols = 0
      Year4LostArea = 0
      Year4LostPols = 0
      Year4ChangedAreaAnnualRate = 0
      Year4ChangedPolsAnnualRate = 0
      Year4ChangesFrom = New Microsoft.VisualBasic.Collection
      Year4ChangesTo = New Microsoft.VisualBasic.Collection
    End Sub
  End Class
  
  ''' <summary>
  ''' Holds the area and polygon count changed for one class code. The label starts as "" rather
  ''' than Nothing.
  ''' </summary>
  Public Class ClassVariations
    Public ClassCode As String
    Public ClassUserLabel As String
    Public ChangedArea As Double
    Public ChangedPols As Long

    Public Sub New(ByVal newClassCode As String)
      ClassCode = newClassCode
      ClassUserLabel = ""
      ChangedArea = 0
      ChangedPols = 0
    End Sub
  End Class

  ''' <summary>
  ''' Totals across all classes, laid out like ClassStatistics. The constructor's zeros match the
  ''' defaults the fields already have.
  ''' </summary>
  Public Class GlobalStatistics
    Public TotalArea As Double
    Public TotalPols As Long
    Public SummarizedArea As Double
    Public SummarizedPols As Long
    Public UnchangedArea As Double
    Public UnchangedPols As Long
    Public VariableArea As Double
    Public VariablePols As Long
    Public PersistentArea As Double
    Public PersistentPols As Long
    Public Year2ChangedArea As Double
    Public Year2ChangedPols As Long
    Public Year2ChangedAreaAnnualRate As Single
    Public Year2ChangedPolsAnnualRate As Single
    Public Year3ChangedArea As Double
    Public Year3ChangedPols As Long
    Public Year3ChangedAreaAnnualRate As Single
    Public Year3ChangedPolsAnnualRate As Single
    Public Year4ChangedArea As Double
    Public Year4ChangedPols As Long
    Public Year4ChangedAreaAnnualRate As Single
    Public Year4ChangedPolsAnnualRate As Single

    Public Sub New()
      TotalArea = 0
      TotalPols = 0
      SummarizedArea = 0
      SummarizedPols = 0
      VariableArea = 0
      VariablePols = 0
      UnchangedArea = 0
      UnchangedPols = 0
      PersistentArea = 0
      PersistentPols = 0
      Year2ChangedArea = 0
      Year2ChangedPols = 0
      Year2ChangedAreaAnnualRate = 0
      Year2ChangedPolsAnnualRate = 0
      Year3ChangedArea = 0
      Year3ChangedPols = 0
      Year3ChangedAreaAnnualRate = 0
      Year3ChangedPolsAnnualRate = 0
      Year4ChangedArea = 0
      Year4ChangedPols = 0
      Year4ChangedAreaAnnualRate = 0
      Year4ChangedPolsAnnualRate = 0
    End Sub
  End Class

  ''' <summary>
  ''' Describes one year: its position and the names of its code, label and percentage attributes,
  ''' all stored as text.
  ''' </summary>
  Public Class YearSettings
    Public Index As Long
    Public AttributeCODE As String
    Public AttributeUserLabel As String
    Public AttributePERC As String

    Public Sub New(ByVal newIndex As Long, ByVal AttrCODE As String, ByVal AttrUSerLabel As String, ByVal AttrPERC As String)
      Index = newIndex
      AttributeCODE = AttrCODE
      AttributeUserLabel = AttrUSerLabel
      AttributePERC = AttrPERC
    End Sub
  End Class

  ''' <summary>
  ''' Describes one table attribute. -1 and Undefined mark unknown parts until they are filled.
  ''' </summary>
  Public Class AttributeInfo
    Public Name As String
    Public Index As Integer
    ''' <summary>
    ''' Type is private, so it changes only through the SetType overloads and is read through
    ''' GetAttrType or GetAttrTypeAsString.
    ''' </summary>
    Private Type As AttributeType
    Public Length As Integer
    Public Decimals As Integer
    Public Enum AttributeType
      Undefined = -1
      Character = 0
      Numeric = 1
      Standard = 2
    End Enum

    Public Sub New(ByVal NameAttribute As String)
      Name = NameAttribute
      Index = -1
      Type = AttributeType.Undefined
      Length = -1
      Decimals = -1
    End Sub

    ''' <summary>
    ''' Every part must be known: index at least 0, a defined type, length above 0 and decimals at
    ''' least 0. Index 2, Numeric, length 10 and decimals 0 counts as defined.
    ''' </summary>
    Public Function IsDefined() As Boolean
      If Index >= 0 And Type <> AttributeType.Undefined And Length > 0 And Decimals >= 0 Then Return True
      Return False
    End Function

    ''' <summary>
    ''' Any number other than 0 or 1, including negatives, gives Standard, so this overload can
    ''' never set Undefined.
    ''' </summary>
    Public Sub SetType(ByVal Number As Integer)
      Select Case Number
        Case 0
          Type = AttributeType.Character
        Case 1
          Type = AttributeType.Numeric
        Case Else
          Type = AttributeType.Standard
      End Select
    End Sub

    ''' <summary>
    ''' Only the first character matters, after trimming and uppercasing, so "char" gives Character.
    ''' " N" gives Undefined, because Left takes the leading space and Trim turns it into "".
    ''' </summary>
    Public Sub SetType(ByVal Character As String)
      Select Case UCase(Trim(Left(Character, 1)))
        Case "C", "0"
          Type = AttributeType.Character
        Case "N", "1"
          Type = AttributeType.Numeric
        Case String.Empty
          Type = AttributeType.Undefined
        Case Else
          Type = AttributeType.Standard
      End Select
    End Sub

    ''' <summary>
    ''' An Undefined type returns String.Empty.
    ''' </summary>
    Public Function GetAttrTypeAsString() As String
      Select Case Type
        Case AttributeType.Character
          Return "C"
        Case AttributeType.Numeric
          Return "N"
        Case AttributeType.Standard
          Return "S"
      End Select
      Return String.Empty
    End Function

    Public Function GetAttrType() As AttributeType
      Return Type
    End Function

    ''' <summary>
    ''' For the defined example above, the result is "N 10 0". For an attribute that is not fully
    ''' defined, it is "".
    ''' </summary>
    Public Function GetDefinition() As String
      Dim Out As String = String.Empty
      If IsDefined() Then
        Out = GetAttrTypeAsString() & " " & Length & " " & Decimals
      End If
      Return Out
    End Function
  End Class

  ''' <summary>
  ''' Holds raster size, origin and cell size, filled once at construction. -1 sentinels remain when
  ''' the path is blank or the file is missing.
  ''' </summary>
  Public Class RasterInfo
    Private tRows As Integer = -1
    Private tColumns As Integer = -1
    Private tCellSize As Double = -1
    Private tXmin As Double = 0
    Private tYmin As Double = 0
    Private tColorDepth As Integer = -1

    Public Sub New(ByVal FileRaster As String)
      FileRaster = Trim(FileRaster)
      If FileRaster = String.Empty Then Exit Sub
      If System.IO.File.Exists(FileRaster) = False Then Exit Sub
      ' Sends "RASTER_INFO |path|" and splits the reply on spaces. Six fields are expected in this
      ' order: rows, columns, colour depth, x minimum, y minimum and cell size. A shorter reply
      ' throws on indexing, and non-numeric text in the first three fields throws in CInt.
      Dim Res() As String = Split(MainForm.ShArcMF.TNLrequest("RASTER_INFO |" & FileRaster & "|"))
      tRows = CInt(Res(0))
      tColumns = CInt(Res(1))
      tColorDepth = CInt(Res(2))
      tXmin = QUARELIO.Utilities.ToSingle(Res(3), -1)
      tYmin = QUARELIO.Utilities.ToSingle(Res(4), -1)
      tCellSize = QUARELIO.Utilities.ToSingle(Res(5), -1)
    End Sub

    Public ReadOnly Property Rows As Integer
      Get
        Return tRows
      End Get
    End Property

    Public ReadOnly Property Columns As Integer
      Get
        Return tColumns
      End Get
    End Property

    Public ReadOnly Property Xmin As Double
      Get
        Return tXmin
      End Get
    End Property

    Public ReadOnly Property Ymin As Double
      Get
        Return tYmin
      End Get
    End Property

    ''' <summary>
    ''' Computed as xmin plus cell size times columns. Xmin 1000, cell size 30 and 200 columns give
    ''' 7000. It returns 0 until tRows is positive.
    ''' </summary>
    Public ReadOnly Property Xmax As Double
      Get
        Dim Out As Double = 0
        If tRows > 0 Then
          Out = tXmin + (tCellSize * tColumns)
        End If
        Return Out
      End Get
    End Property

    ''' <summary>
    ''' Computed as ymin plus cell size times rows. It returns 0 until tColumns is positive.
    ''' </summary>
    Public ReadOnly Property Ymax As Double
      Get
        Dim Out As Double = 0
        If tColumns > 0 Then
          Out = tYmin + (tCellSize * tRows)
        End If
        Return Out
      End Get
    End Property

    ''' <summary>
    ''' Gives the midpoint of Xmin and Xmax. For a raster that was never loaded, both are 0, so the
    ''' result is 0.
    ''' </summary>
    Public ReadOnly Property Xcen As Double
      Get
        Dim Out As Double
        Out = (Xmax + tXmin) / 2
        Return Out
      End Get
    End Property

    Public ReadOnly Property Ycen As Double
      Get
        Dim Out As Double
        Out = (Ymax + tYmin) / 2
        Return Out
      End Get
    End Property

    ''' <summary>
    ''' CInt rounds the cell size, so 2.5 becomes 2 and any fractional size loses its decimals. An
    ''' unloaded raster returns -1.
    ''' </summary>
    Public ReadOnly Property CellSize As Integer
      Get
        Return CInt(tCellSize)
      End Get
    End Property

    ''' <summary>
    ''' Formatted as "xmin , ymin - xmax , ymax", with numbers converted by the current culture. It
    ''' is empty until rows are loaded.
    ''' </summary>
    Public ReadOnly Property Extents As String
      Get
        Dim Out As String = String.Empty
        If tRows > 0 Then
          Out = tXmin & " , " & tYmin & " - " & Xmax & " , " & Ymax
        End If
        Return Out
      End Get
    End Property

    ''' <summary>
    ''' The integer colour depth is widened to Double. An unloaded raster returns -1.
    ''' </summary>
    Public ReadOnly Property ColorDepth As Double
      Get
        Return tColorDepth
      End Get
    End Property
  End Class

#End Region

End Module

End Namespace
