Option Compare Text

Imports System.Windows.Forms
Imports System.IO
Imports GeoVISpro

''' <summary>
''' GeoVIS: associated procedures for project management (reading and writing)
''' Structure of GEOVIS project file:
'''     DEFINITION        : ENTRY => separator ;
'''     SEPARATOR         : ;
'''     ENTRY             : parameter list separated by SEPARATOR, one entry per line
'''     First par.        : type of entry (see list below)
'''         VIEWERMODE    : index of active View and view mode in which file is saved
'''         EXTENTS       : extent of View in which file is saved
'''         POLYGON, ARC, POINT                    : vector themes (shape file) and their visibility in each View
'''         POLYGONLEGEND, ARCLEGEND, POINTLEGEND  : legends of vector themes
'''         POLYGONLEGENDOVER                      : additional legend of main layer
'''         raster theme type  : raster themes
'''         VIEWRASTER    : raster displayed in each View
'''         VELMELIN1..4, VELMELIN: VELMELIN legend data
'''         REALDATE1..4  : Real date of images of VELMELIN legend
'''         LEGENDTYPE    : type of legend used in VELMELIN Process
'''         FILLTYPE      : fill type of polygons
''' </summary>
Public Class Projects
    ''' <summary>
    ''' These are references shared with the caller. Changes made here to the engine, the VELMELIN
    ''' settings and the theme list are visible outside this class.
    ''' </summary>
    Dim tShArc As AxTNXEDITORLib.AxTNxeditor
    Dim tVELMELIN As LCCSsettings
    Dim tSupportPath As String
    Dim tMainLayer As String
    Dim tSamplesLayer As String
    Dim tExtraLayer As String
    Dim tGeneralThemes As ThemesPRO.ThemesGeneral

    Friend Sub New(ByRef ShArc As AxTNXEDITORLib.AxTNxeditor, ByRef VELMELIN As LCCSsettings, ByVal SupportPath As String, _
                   ByVal MainLayerName As String, ByVal SamplesLayerName As String, ByVal ExtraLayerName As String, _
                   ByRef GeneralThemes As ThemesPRO.ThemesGeneral)
        tSupportPath = SupportPath
        tShArc = ShArc
        tVELMELIN = VELMELIN
        tMainLayer = MainLayerName
        tSamplesLayer = SamplesLayerName
        tExtraLayer = ExtraLayerName
        tGeneralThemes = GeneralThemes
    End Sub

#Region "SaveProject"

    ''' <summary>
    ''' Command ID passed to DoCommandID when a raster is saved in step 9.
    ''' </summary>
    Private Const CMD_RASTERSAVEAS As Integer = 33046

    ''' <summary>
    ''' One instance of each dialog is kept for the object's lifetime, so Filter and FileName carry
    ''' over between calls.
    ''' </summary>
    Dim SaveFileDialog As New System.Windows.Forms.SaveFileDialog
    Dim OpenFileDialog As New System.Windows.Forms.OpenFileDialog

    ''' <summary>
    ''' Returns the path of the temporary project created, or "" when the user cancels the close
    ''' prompt. The batch file is stopped and deleted first, and batch mode is restarted on both
    ''' exits.
    ''' </summary>
    Public Function NewProject(ByVal CurrentProjectPath As String, ByRef ShArcMultiViewer As Object, _
        ByVal BatchFile As String, ByVal LegendType As Object, ByVal LccusFile As String, _
        Optional ByVal FlagAskUserSave As Boolean = True) As String
        Dim TMPgvFolder As String
        Dim TMPgvFilename As String
        Dim TMPNewProjectPath As String

        TMPNewProjectPath = String.Empty

        'Reset flag for Batch file also for setting status for buttons on toolstrip 
        If Trim(BatchFile) <> String.Empty Then
            tShArc.TNLexecute("BATCH_STOP")
            If File.Exists(BatchFile) Then
                File.Delete(BatchFile)   'reset batch file
            End If
        End If

        If FlagAskUserSave Then
            ' String.Empty is passed as the batch file so that CloseProject leaves batch mode
            ' alone and this method restarts it. If the user saves here, the file records
            ' FillSolid and no additional legend.
            If Not CloseProject(CurrentProjectPath, ShArcMultiViewer, String.Empty, LegendType, False, 1, LccusFile) Then
                If Trim(BatchFile) <> String.Empty Then
                    tShArc.TNLexecute("BATCH_START |" & BatchFile & "|")
                End If
                ' An empty return tells the caller that no new project was started.
                Return TMPNewProjectPath
            End If
        End If
        'Reset
        LastFolderWhereFoundData = String.Empty
        ' The VELMELIN settings and all theme lists are cleared before the engine starts the new
        ' project, so nothing from the old project is carried over.
        tVELMELIN.ResetSettings()
        tGeneralThemes.Clear(True, True, True, True)

        tVELMELIN.LCCSpath = String.Empty
        tVELMELIN.LCCSlegendName = String.Empty
        'Call cmd PROJECT_SETMODIFIED for NOT KEEP updating ProjectModified status from a temp project to the next one to be loaded
        tShArc.TNLexecute("PROJECT_SETMODIFIED OFF")

        'Start a new project 
        tShArc.NewProject()

        '--- Define MAIN layer
        tGeneralThemes.NewTheme(tMainLayer, False, ThemeType.Vector, 9999, False)
        tShArc.TNLexecute("THEME_LOADLEGEND |" & tMainLayer & "| |" & tSupportPath & "\DefaultMain.sho| POLYGON")
        tShArc.TNLexecute("THEME_LOADLEGEND |" & tMainLayer & "| |" & tSupportPath & "\DefaultMain.col| COLOR")
        ' This clears the additional polygon legend of the layer just loaded.
        tShArc.TNLexecute("LEGEND_RESET |" & tMainLayer & "| POLYGONOVER")

        '--- Define SAMPLES layer
        tGeneralThemes.NewTheme(tSamplesLayer, False, ThemeType.Vector, 9999, False)
        tShArc.TNLexecute("THEME_LOADLEGEND |" & tSamplesLayer & "| |" & tSupportPath & "\DefaultSamples.sho| POLYGON")
        tShArc.TNLexecute("THEME_LOADLEGEND |" & tSamplesLayer & "| |" & tSupportPath & "\DefaultSamples.col| COLOR")
        tShArc.TNLexecute("LEGEND_RESET |" & tSamplesLayer & "| POLYGONOVER")

        '--- Define EXTRA layer
        tGeneralThemes.NewTheme(tExtraLayer, False, ThemeType.Vector, 9999, False)
        tShArc.TNLexecute("THEME_LOADLEGEND |" & tExtraLayer & "| |" & tSupportPath & "\DefaultExtra.sho| POLYGON")
        tShArc.TNLexecute("THEME_LOADLEGEND |" & tExtraLayer & "| |" & tSupportPath & "\DefaultExtra.col| COLOR")
        tShArc.TNLexecute("LEGEND_RESET |" & tExtraLayer & "| POLYGONOVER")

        'Delete the first default theme opened by TNT
        tShArc.TNLexecute("THEME_DELETE " & tShArc.TNLrequest("THEME_NAME 1"))

        'Set default function (there exist an additional check on cmd level: if ShArc is about to start a Radex session, then 
        'f2pui window is not open, so no additional tooltip shows up.
        tShArc.TNLexecute("ENABLE_TOOLTIP_ONZOOM YES")
        tShArc.TNLexecute("ENABLE_TOOLTIP_ONTOOLS YES")
        tShArc.TNLexecute("TOOLTIP_MODE MULTITHEMES")

        'GeoVIS is the only application using ShArc therefore upon New-started the program must send 2 new commands for advanced mode and 
        'mandatory velmelin3 classification and a cmd to reset modified status set by earlier commands!
        tShArc.TNLexecute("PROJECT_SETADVANCED ON")
        tShArc.TNLexecute("PROJECT_SETMODIFIED OFF")
        tShArc.TNLexecute("VELMELIN3_LEGEND_MODE OFF")

        'Customize GUI windows
        ShArcMultiViewer.LegendDefaultClear()
        ' ShArcMultiViewer is declared as Object, so these late-bound calls are resolved only at
        ' run time. Exactly four views, indexed 0 to 3, are expected here and in
        ' SaveGeoVisProject.
        ShArcMultiViewer.Views(0).RefreshThemesList()
        ShArcMultiViewer.Views(1).RefreshThemesList()
        ShArcMultiViewer.Views(2).RefreshThemesList()
        ShArcMultiViewer.Views(3).RefreshThemesList()

        ' Emptied so that a later save does not write a VIEWRASTER RGB line left over from the
        ' previous project.
        ShArcMultiViewer.Views(0).ImageCombineRgbThemesParams = ""
        ShArcMultiViewer.Views(1).ImageCombineRgbThemesParams = ""
        ShArcMultiViewer.Views(2).ImageCombineRgbThemesParams = ""
        ShArcMultiViewer.Views(3).ImageCombineRgbThemesParams = ""

        'Save the project
        TMPgvFolder = My.Computer.FileSystem.SpecialDirectories.Temp & "\TMPgv"
        TMPgvFilename = TMPgvFolder & ".tnp"
        ' Both the old folder and the old file are removed so the save starts with no leftover
        ' themes.
        If My.Computer.FileSystem.DirectoryExists(TMPgvFolder) Then My.Computer.FileSystem.DeleteDirectory(TMPgvFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
        If My.Computer.FileSystem.FileExists(TMPgvFilename) Then My.Computer.FileSystem.DeleteFile(TMPgvFilename)
        tShArc.TNLexecute("PROJECT_SAVEAS |" & TMPgvFilename & "|")

        If Trim(BatchFile) <> String.Empty Then tShArc.TNLexecute("BATCH_START |" & BatchFile & "|")

        'Reset variable for new project set name
        TMPNewProjectPath = TMPgvFilename

        Return TMPNewProjectPath
    End Function

    ''' <summary>
    ''' Force user to save raster and vector modifications, reset tVELMELIN legend settings
    ''' </summary>
    ''' <returns>True if the project was saved or the user chose not to save</returns>
    Public Function CloseProject(ByRef ProjectToClosePath As String, ByRef ShArcMultiViewer As Object, _
                                 ByVal BatchFile As String, ByVal LegendType As Object, ByVal UseAdditionalLegend As Boolean, _
                                 ByVal FillType As Object, ByVal LccusFile As String) As Boolean

        Dim DecisionByUser As MsgBoxResult
        Dim Ok As Boolean

        If Trim(BatchFile) <> String.Empty Then
            tShArc.TNLexecute("BATCH_STOP")
            If File.Exists(BatchFile) Then
                File.Delete(BatchFile)   'reset batch file
            End If
        End If

        Ok = False

        ' Only the exact reply "1" counts as modified. Any other reply closes without asking.
        If tShArc.TNLrequest("PROJECT_MODIFIED") = "1" Then
            DecisionByUser = MsgBox(My.Resources.InfoSaveProjectChanges, MsgBoxStyle.YesNoCancel)
            If DecisionByUser = MsgBoxResult.Yes Then
                'Save modifications ...
                Ok = SaveGeoVisProject(ProjectToClosePath, False, ShArcMultiViewer, String.Empty, LegendType, UseAdditionalLegend, FillType, LccusFile)

            ElseIf DecisionByUser = MsgBoxResult.No Then
                'Set there is not a project
                tShArc.TNLexecute("VELMELIN3_LEGEND_MODE OFF")
                tShArc.TNLexecute("RADEX_DISCONNECT")
                'Call cmd PROJECT_SETMODIFIED for NOT KEEP updating ProjectModified status from a temp project to the next one to be loaded
                tShArc.TNLexecute("PROJECT_SETMODIFIED OFF")
                Ok = True

            ElseIf DecisionByUser = MsgBoxResult.Cancel Then
                'Nothing to do
                'but if need flash unit 1 legend 
                If Trim(BatchFile) <> String.Empty Then tShArc.TNLexecute("BATCH_START |" & BatchFile & "|")
                ' Cancel returns before the VELMELIN reset, so the current settings stay in place.
                Return Ok
            End If
        Else
            'Set there is not a project
            tShArc.TNLexecute("VELMELIN3_LEGEND_MODE OFF")
            tShArc.TNLexecute("RADEX_DISCONNECT")
            'Call cmd PROJECT_SETMODIFIED for NOT KEEP updating ProjectModified status from a temp project to the next one to be loaded
            tShArc.TNLexecute("PROJECT_SETMODIFIED OFF")
            Ok = True
        End If
        ' A save cancelled after Yes leaves the project open, so its settings stay.
        If Ok Then tVELMELIN.ResetSettings()

        If Trim(BatchFile) <> String.Empty Then
            tShArc.TNLexecute("BATCH_START |" & BatchFile & "|")
        End If

        Return Ok
    End Function

    ''' <summary>
    ''' Holds the folder of the last theme file found. Further local files from that folder are
    ''' accepted without asking. NewProject clears it.
    ''' </summary>
    Private LastFolderWhereFoundData As String = String.Empty

    ''' <summary>
    ''' Check if the path associated to a theme is truly existent, otherwise asks the user to change the theme path sourcing. To be called 
    ''' at project loading or theme loading, and ... when altering the parent project sourcing which may influence in chain the relativepath 
    ''' sourcing of themes
    ''' </summary>
    ''' <param name="PathAsSaved">Path of theme: as saved in the project file</param>
    ''' <param name="ProjectPath">Absolute path of the GeoVis project used for theme saving</param>
    ''' <returns>Path which truly exists: could be the PathAsSaved, a "localized-path" or a path set by user, ... or Nothing string to annul
    ''' the found theme</returns>
    Public Function GetPathToUse(ByVal PathAsSaved As String, ByVal ProjectPath As String) As String
        Dim PathToUse As String = ""
        Dim FileExt As String
        Dim LocalPath As String
        Dim cur As Cursor

        cur = tShArc.Cursor
        'there are two alternatives in which the original PathAsSaved is not applicable for theme loading: 
        '1. a re-sourcing of main project or 
        '2. a re-organization of data sourcing and utilization of relative path (for both see at the end of the function)

        'first check if PathAsSaved was inherited from a standard utilization of relative path in project (see utility sub RelativePathToGeovis):
        'i.e path of theme equals +projectgvs folder name+ + +themefile name+

        'check if file exists where it should be according to relative path with project
        LocalPath = Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileNameWithoutExtension(ProjectPath) & "\" & _
                    Path.GetFileName(PathAsSaved)
        If My.Computer.FileSystem.FileExists(LocalPath) Then
            'file path does exist
            If Path.GetFullPath(LocalPath) <> Path.GetFullPath(PathAsSaved) Then
                'file path as saved does not correspond to local. This can occurr only for a re-sourcing of main project or
                'a re-organization of data sourcing to the users desks
                If My.Computer.FileSystem.FileExists(PathAsSaved) Then
                    If MsgBox(My.Resources.InfoDoYouWantToLoadTheLocalFile & vbNewLine & LocalPath & vbNewLine & _
                                My.Resources.InfoInsteadOfTheFileAtThePathSavedInTheProject & vbNewLine & _
                                PathAsSaved & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        PathToUse = LocalPath
                    Else
                        PathToUse = PathAsSaved
                    End If
                Else
                    'project path may have been re-sourced or data may have been re-organized
                    If System.IO.Path.GetDirectoryName(LocalPath) = LastFolderWhereFoundData Then
                        PathToUse = LocalPath
                    Else
                        If MsgBox(My.Resources.InfoDoYouWantToLoadTheLocalFile & vbNewLine & LocalPath & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            PathToUse = LocalPath
                        Else
                            PathToUse = ""
                        End If
                    End If
                End If
            Else
                'inherited local path as def in the project file
                'PROJECT LOADING (BUT IT IS ALSO USED IN MANY OTHER CASES)
                PathToUse = PathAsSaved
            End If

            ' File.Exists returns False for "", so a declined file leaves the remembered folder
            ' unchanged.
            If System.IO.File.Exists(PathToUse) Then
                LastFolderWhereFoundData = System.IO.Path.GetDirectoryName(PathToUse)
            End If

        Else
            'test if the file exists at the original PathAsSaved
            If My.Computer.FileSystem.FileExists(PathAsSaved) Then
                'case is like the previous situations regarding PathAsSaved when it was correct with its own location on drives
                PathToUse = PathAsSaved
                If System.IO.File.Exists(PathToUse) Then
                    LastFolderWhereFoundData = System.IO.Path.GetDirectoryName(PathToUse)
                End If
            Else
                'file is completly missing or its path was modified

                If MsgBox(PathAsSaved & vbNewLine & My.Resources.InfoDoesNotExistDoYouWantToSearchTheFile, _
                          MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    FileExt = Path.GetExtension(PathAsSaved)
                    OpenFileDialog.Filter = "File (*" & FileExt & ")|*" & FileExt
                    OpenFileDialog.InitialDirectory = Path.GetDirectoryName(ProjectPath)
                    OpenFileDialog.Title = "File " & System.IO.Path.GetFileName(PathAsSaved)
                    ' This pre-fills the name box with a wildcard such as "*.shp", or "*.*" when
                    ' the saved path has no extension.
                    OpenFileDialog.FileName = IIf(FileExt <> "", "*" & FileExt, "*.*")
                    ' The dialog returns only files that exist, so an OK result always gives a
                    ' usable path.
                    OpenFileDialog.CheckFileExists = True
                    If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                        PathToUse = OpenFileDialog.FileName
                    Else
                        PathToUse = String.Empty
                    End If
                Else
                    PathToUse = String.Empty
                End If
                If System.IO.File.Exists(PathToUse) Then
                    LastFolderWhereFoundData = System.IO.Path.GetDirectoryName(PathToUse)
                End If
                ' The cursor saved above is restored only on this branch.
                tShArc.Cursor = cur
            End If
        End If
        Return PathToUse
    End Function

    ''' <summary>
    ''' Returns False only when the save dialog is cancelled or the chosen name does not end in
    ''' "geovis". Otherwise it returns True after writing the whole file. ProjectPathWhereToSave is
    ''' passed ByRef and comes back trimmed, or replaced by the chosen file name.
    ''' </summary>
    Public Function SaveGeoVisProject(ByRef ProjectPathWhereToSave As String, ByVal FlagAskUser As Boolean, ByRef ShArcMultiViewer As Object, _
                                      ByVal BatchFile As String, ByVal LegendType As Object, ByVal UseAdditionalLegend As Boolean, _
                                      ByVal FillType As Object, ByVal LccusFile As String) As Boolean
        Dim tPath As String = String.Empty
        Dim tPathSHO As String = String.Empty
        Dim FileWriter As StreamWriter
        Dim ThemeIndex As Long
        Dim i As Integer
        Dim tInternalThemeName As String
        Dim cur As Cursor
        Dim realDate As Date
        Dim Ok As Boolean
        Dim tProjectPath As String
        Dim tTMName As String
        Dim tExtent As String
        Dim tExtentValues() As String
        Dim tThemeVisba As String
        Dim tPathLCCSusers As String

        'Reset flag for Batch file also for setting status for buttons on toolstrip 
        If Trim(BatchFile) <> String.Empty Then
            tShArc.TNLexecute("BATCH_STOP")
            If File.Exists(BatchFile) Then
                File.Delete(BatchFile)   'reset batch file
            End If
        End If

        Ok = False

        ' An all-blank path becomes "" and therefore forces the save dialog below.
        ProjectPathWhereToSave = Trim(ProjectPathWhereToSave)

        '1. Asks the user to indicate where to put the project (only if already chosen path is .tnp)
        'path constructed with ProjectDir & again multiview index mode --> Activeview(0,... 3).index
        cur = tShArc.Cursor
        If FlagAskUser Or (ProjectPathWhereToSave = "") Then
            SaveFileDialog.Filter = My.Resources.FilterGeoVisProject
            SaveFileDialog.DefaultExt = "geovis"
            SaveFileDialog.FileName = ProjectPathWhereToSave
            SaveFileDialog.CheckPathExists = True
            ' Right(...,6) compares the last six characters, and under Option Compare Text case is
            ' ignored, so "Area.GEOVIS" is accepted.
            If SaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK AndAlso Right(SaveFileDialog.FileName, 6) = "geovis" Then
                ProjectPathWhereToSave = SaveFileDialog.FileName
                tShArc.Cursor = Cursors.WaitCursor
            Else
                tShArc.Cursor = cur

                If Trim(BatchFile) <> String.Empty Then tShArc.TNLexecute("BATCH_START |" & BatchFile & "|")

                Return Ok  'False because project was not saved
            End If
        End If

        '2. creates  sub-folder for themes "fname"= dir where project is loacted + filename of project w/o extension
        'accordingly sets the variable tProjectPath= full path of project's sub-folder
        tProjectPath = Path.GetDirectoryName(ProjectPathWhereToSave) & "\" & Path.GetFileNameWithoutExtension(ProjectPathWhereToSave)
        Directory.CreateDirectory(tProjectPath)

        '2. Open a new file writer which will be resized depending on numb of valid themes
        FileWriter = New StreamWriter(ProjectPathWhereToSave)

        '3. Saves on tTM = 0 or 1 the mode of active View: if view is splitted = light, expose, ndvi or bands mode ?
        'NEW: Saves active View index 0,... max 3 (when multi-view is present)
        FileWriter.WriteLine("VIEWERMODE;;" & ShArcMultiViewer.ActiveView.Index & ";" & ShArcMultiViewer.ViewMode.ToString)


        'Save BB of current workspace
        tExtent = Replace(tShArc.TNLrequest("ZOOM_CURREXTREME"), "  ", " ")  ' get bounding coord and remove doulbe spaces
        tExtent = Replace(tExtent, "  ", " ")
        tExtent = Replace(tExtent, "  ", " ")
        ' Elements 1 to 4 are written and element 0 is skipped, so the reply must have one leading
        ' token or space before the four coordinates. Fewer than five elements throws
        ' IndexOutOfRangeException here.
        tExtentValues = Split(tExtent, " ")                 'split bounding coord into 4 values
        FileWriter.WriteLine("EXTENTS;" & tExtentValues(1) & "|" & tExtentValues(2) & "|" & tExtentValues(3) & "|" & tExtentValues(4) & ";;")


        '4. Save MainLayer Polygon Theme
        'If MainLayer exists in the project
        If True Then
            Directory.CreateDirectory(tProjectPath)

            'Polygon
            tShArc.TNLexecute("THEME_SAVESHAPE |" & tMainLayer & "| |" & tProjectPath & "\" & Replace(tMainLayer, " ", "") & "POL.shp| POLYGON")
            tShArc.TNLexecute("THEME_SAVEATTRIBUTES |" & tMainLayer & "| |" & tProjectPath & "\" & Replace(tMainLayer, " ", "") & "POL.att| POLYGON")

            ' The theme list now points at the saved shapefile, so later saves and reloads use
            ' this copy.
            tGeneralThemes.Item(tMainLayer).Path = tProjectPath & "\" & Replace(tMainLayer, " ", "") & "POL.shp"

            'save visibility mode
            tThemeVisba = String.Empty
            ' Visibility is one character per view, 0 to 3. For example, "1011" means visible in
            ' views 0, 2 and 3.
            For ThemeIndex = 0 To 3
                If ShArcMultiViewer.Views(ThemeIndex).Themes.Item(tMainLayer).InternalObjects.PolygonsVisible Then
                    tThemeVisba = tThemeVisba & "1"
                Else
                    tThemeVisba = tThemeVisba & "0"
                End If
            Next

            FileWriter.WriteLine("POLYGON;MainLayer;" & tProjectPath & "\" & Replace(tMainLayer, " ", "") & "POL.shp;" & tThemeVisba)
            tShArc.TNLexecute("THEME_SAVELEGEND |" & tMainLayer & "| |" & tProjectPath & "\" & Replace(tMainLayer, " ", "") & "POL.sho| POLYGON")
            FileWriter.WriteLine("POLYGONLEGEND;MainLayer;" & tProjectPath & "\" & Replace(tMainLayer, " ", "") & "POL.sho")

            '4.a) Save Polygons Legend for tenTimes
            For ThemeIndex = 0 To 3
                'Test if the legend is the default one and in case copy it ... otherwise skip this part
                tPath = ShArcMultiViewer.Views(ThemeIndex).Item(tMainLayer).LegendPolygonPath
                ' Per-view legend name: for view 2 of layer "Main Layer" this is
                ' <sub-folder>\MainLayerPOL2.sho.
                tPathSHO = tProjectPath & "\" & Replace(tMainLayer, " ", "") & "POL" & ThemeIndex & ".sho"
                ' A per-view legend is stored only when it differs from the default. The default
                ' one is already covered by the POLYGONLEGEND line above.
                If File.Exists(tPath) And Not ShArcMultiViewer.Views(ThemeIndex).Item(tMainLayer).LegendPolygonIsDefault Then
                    'Copy the legend file only if it is not the default and the copy name is not the same of the existing legend file ((e.g. !path change))
                    If File.Exists(tPath) And (String.Compare(tPath, tPathSHO, True) <> 0) Then File.Copy(tPath, tPathSHO, True)
                    FileWriter.WriteLine("POLYGONLEGEND" & ThemeIndex & ";MainLayer;" & tPathSHO)
                End If
            Next

            '4.b)Save Polygons OVER(additional) Legend
            If UseAdditionalLegend Then
                ' The additional legend is saved and recorded only when the caller asks for it.
                tShArc.TNLexecute("THEME_SAVELEGEND |" & tMainLayer & "| |" & tProjectPath & "\" & Replace(tMainLayer, " ", "") & "OVER.sho| POLYGONOVER")
                FileWriter.WriteLine("POLYGONLEGENDOVER;MainLayer;" & tProjectPath & "\" & Replace(tMainLayer, " ", "") & "OVER.sho")
            End If

        End If


        '5. Save SamplesLayer Polygon Theme 
        'If SamplesLayer exists in the project
        If True Then
            'Polygon
            tShArc.TNLexecute("THEME_SAVESHAPE |" & tSamplesLayer & "| |" & tProjectPath & "\" & Replace(tSamplesLayer, " ", "") & "POL.shp| POLYGON")
            tShArc.TNLexecute("THEME_SAVEATTRIBUTES |" & tSamplesLayer & "| |" & tProjectPath & "\" & Replace(tSamplesLayer, " ", "") & "POL.att| POLYGON")

            tGeneralThemes.Item(tSamplesLayer).Path = tProjectPath & "\" & Replace(tSamplesLayer, " ", "") & "POL.shp"

            'save visibility mode
            tThemeVisba = String.Empty
            For ThemeIndex = 0 To 3
                If ShArcMultiViewer.Views(ThemeIndex).Themes.Item(tSamplesLayer).InternalObjects.PolygonsVisible Then
                    tThemeVisba = tThemeVisba & "1"
                Else
                    tThemeVisba = tThemeVisba & "0"
                End If
            Next

            FileWriter.WriteLine("POLYGON;SamplesLayer;" & tProjectPath & "\" & Replace(tSamplesLayer, " ", "") & "POL.shp;" & tThemeVisba)
            tShArc.TNLexecute("THEME_SAVELEGEND |" & tSamplesLayer & "| |" & tProjectPath & "\" & Replace(tSamplesLayer, " ", "") & "POL.sho| POLYGON")
            FileWriter.WriteLine("POLYGONLEGEND;SamplesLayer;" & tProjectPath & "\" & Replace(tSamplesLayer, " ", "") & "POL.sho")

            '5.a) Save Polygons Legend for TenTimes
            For ThemeIndex = 0 To 3
                'Test if the legend is the default one and in case copy it ... otherwise skip this part
                tPath = ShArcMultiViewer.Views(ThemeIndex).Item(tSamplesLayer).LegendPolygonPath
                tPathSHO = tProjectPath & "\" & Replace(tSamplesLayer, " ", "") & "POL" & ThemeIndex & ".sho"
                If File.Exists(tPath) And Not ShArcMultiViewer.Views(ThemeIndex).Item(tSamplesLayer).LegendPolygonIsDefault Then
                    'Copy the legend file only if it is not the default and the copy name is not the same of the existing legend file ((e.g. !path change))
                    If File.Exists(tPath) And (String.Compare(tPath, tPathSHO, True) <> 0) Then File.Copy(tPath, tPathSHO, True)
                    FileWriter.WriteLine("POLYGONLEGEND" & ThemeIndex & ";SamplesLayer;" & tPathSHO)
                End If
            Next
        End If

        '6. Save ExtraLayer Polygon Theme
        'If ExtraLayer exists in the project
        If True Then
            'Polygon
            tShArc.TNLexecute("THEME_SAVESHAPE |" & tExtraLayer & "| |" & tProjectPath & "\" & Replace(tExtraLayer, " ", "") & "POL.shp| POLYGON")
            tShArc.TNLexecute("THEME_SAVEATTRIBUTES |" & tExtraLayer & "| |" & tProjectPath & "\" & Replace(tExtraLayer, " ", "") & "POL.att| POLYGON")

            tGeneralThemes.Item(tExtraLayer).Path = tProjectPath & "\" & Replace(tExtraLayer, " ", "") & "POL.shp"

            'save visibility mode
            tThemeVisba = String.Empty
            For ThemeIndex = 0 To 3
                If ShArcMultiViewer.Views(ThemeIndex).Themes.Item(tExtraLayer).InternalObjects.PolygonsVisible Then
                    tThemeVisba = tThemeVisba & "1"
                Else
                    tThemeVisba = tThemeVisba & "0"
                End If
            Next

            FileWriter.WriteLine("POLYGON;ExtraLayer;" & tProjectPath & "\" & Replace(tExtraLayer, " ", "") & "POL.shp;" & tThemeVisba)
            tShArc.TNLexecute("THEME_SAVELEGEND |" & tExtraLayer & "| |" & tProjectPath & "\" & Replace(tExtraLayer, " ", "") & "POL.sho| POLYGON")
            FileWriter.WriteLine("POLYGONLEGEND;ExtraLayer;" & tProjectPath & "\" & Replace(tExtraLayer, " ", "") & "POL.sho")

            '6.a) Save Polygons Legend for tenTimes
            For ThemeIndex = 0 To 3
                'Test if the legend is the default one and in case copy it ... otherwise skip this part
                tPath = ShArcMultiViewer.Views(ThemeIndex).Item(tExtraLayer).LegendPolygonPath
                tPathSHO = tProjectPath & "\" & Replace(tExtraLayer, " ", "") & "POL" & ThemeIndex & ".sho"
                If File.Exists(tPath) And Not ShArcMultiViewer.Views(ThemeIndex).Item(tExtraLayer).LegendPolygonIsDefault Then
                    'Copy the legend file only if it is not the default and the copy name is not the same of the existing legend file ((e.g. !path change))
                    If File.Exists(tPath) And (String.Compare(tPath, tPathSHO, True) <> 0) Then File.Copy(tPath, tPathSHO, True)
                    FileWriter.WriteLine("POLYGONLEGEND" & ThemeIndex & ";ExtraLayer;" & tPathSHO)
                End If
            Next
        End If

        '7. Save ExtraLayer Points Theme
        'If ExtraLayer exists in the project
        If tShArc.TNLrequest("THEME_NUMPOINTS |" & tExtraLayer & "|") > 0 Then
            'Point Theme
            tShArc.TNLexecute("THEME_SAVESHAPE |" & tExtraLayer & "| |" & tProjectPath & "\" & Replace(tExtraLayer, " ", "") & "PNT.shp| POINT")
            tShArc.TNLexecute("THEME_SAVEATTRIBUTES |" & tExtraLayer & "| |" & tProjectPath & "\" & Replace(tExtraLayer, " ", "") & "PNT.att| POINT")

            'save visibility mode

            tThemeVisba = String.Empty
            For ThemeIndex = 0 To 3
                If ShArcMultiViewer.Views(ThemeIndex).Themes.Item(tExtraLayer).InternalObjects.PointsVisible Then
                    tThemeVisba = tThemeVisba & "1"
                Else
                    tThemeVisba = tThemeVisba & "0"
                End If
            Next

            FileWriter.WriteLine("POINT;ExtraLayer;" & tProjectPath & "\" & Replace(tExtraLayer, " ", "") & "PNT.shp;" & tThemeVisba)

            tShArc.TNLexecute("THEME_SAVELEGEND |" & tExtraLayer & "| |" & tProjectPath & "\" & Replace(tExtraLayer, " ", "") & "PNT.shu| POINT")
            FileWriter.WriteLine("POINTLEGEND;ExtraLayer;" & tProjectPath & "\" & Replace(tExtraLayer, " ", "") & "PNT.shu")

            '7.a)Save Point Legend of Extra Layer for number of developed themes = 0 to MaxThemesinView-1
            For ThemeIndex = 0 To 3
                'Test if the legend is the default one and in case copy it ... otherwise skip this part
                tPath = ShArcMultiViewer.Views(ThemeIndex).Item(tExtraLayer).LegendPointPath
                tPathSHO = tProjectPath & "\" & Replace(tExtraLayer, " ", "") & "PNT" & ThemeIndex & ".sho"
                If File.Exists(tPath) And Not ShArcMultiViewer.Views(ThemeIndex).Item(tExtraLayer).LegendPolygonIsDefault Then
                    'Copy the legend file only if it is not the default and the copy name if not the same of the existing legend file (e.g. !path change)
                    If File.Exists(tPath) And (String.Compare(tPath, tPathSHO, True) <> 0) Then File.Copy(tPath, tPathSHO, True)
                    FileWriter.WriteLine("POINTLEGEND" & ThemeIndex & ";ExtraLayer;" & tPathSHO)
                End If
            Next
        End If


        '8. Save General Thematic Layers
        'For the themes of thematic data layers: loop for the themes of the thematic legend in first View and save info in project file and shapefile
        If tGeneralThemes.CountThemes(False, False, False, True) > 0 Then

            For i = 1 To tGeneralThemes.CountThemes(True, True, True, True)
                tInternalThemeName = tGeneralThemes.Item(i).InternalName
                'Case 1: Vector
                If tShArc.TNLrequest("THEME_NUMPOINTS |" & tInternalThemeName & "|") > 0 Then
                    tShArc.TNLexecute("THEME_SAVESHAPE |" & tInternalThemeName & "| |" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "PTS.shp| POINT")
                    tShArc.TNLexecute("THEME_SAVEATTRIBUTES |" & tInternalThemeName & "| |" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "PTS.att| POINT")
                    tGeneralThemes.Item(tInternalThemeName).Path = tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "PTS.shp"

                    'save visibility mode
                    tThemeVisba = String.Empty
                    For ThemeIndex = 0 To 3
                        If ShArcMultiViewer.Views(ThemeIndex).Themes.Item(tInternalThemeName).InternalObjects.PointsVisible Then
                            tThemeVisba = tThemeVisba & "1"
                        Else
                            tThemeVisba = tThemeVisba & "0"
                        End If
                    Next
                    FileWriter.WriteLine("POINT;" & tInternalThemeName & ";" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "PTS.shp;" & tThemeVisba)

                    tShArc.TNLexecute("THEME_SAVELEGEND |" & tInternalThemeName & "| |" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "PTS.shu| POINT")
                    FileWriter.WriteLine("POINTLEGEND;" & tInternalThemeName & ";" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "PTS.shu")

                ElseIf tShArc.TNLrequest("THEME_NUMARCS |" & tInternalThemeName & "|") > 0 Then
                    tShArc.TNLexecute("THEME_SAVESHAPE |" & tInternalThemeName & "| |" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "ARC.shp| ARC")
                    tShArc.TNLexecute("THEME_SAVEATTRIBUTES |" & tInternalThemeName & "| |" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "ARC.att| ARC")
                    tGeneralThemes.Item(tInternalThemeName).Path = tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "ARC.shp"

                    'save visibility mode
                    tThemeVisba = String.Empty
                    For ThemeIndex = 0 To 3
                        If ShArcMultiViewer.Views(ThemeIndex).Themes.Item(tInternalThemeName).InternalObjects.ArcsVisible Then
                            tThemeVisba = tThemeVisba & "1"
                        Else
                            tThemeVisba = tThemeVisba & "0"
                        End If
                    Next
                    FileWriter.WriteLine("ARC;" & tInternalThemeName & ";" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "ARC.shp;" & tThemeVisba)

                    tShArc.TNLexecute("THEME_SAVELEGEND |" & tInternalThemeName & "| |" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "ARC.sha| ARC")
                    FileWriter.WriteLine("ARCLEGEND;" & tInternalThemeName & ";" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "ARC.sha")

                ElseIf tShArc.TNLrequest("THEME_NUMPOLYGONS |" & tInternalThemeName & "|") > 0 Then
                    tShArc.TNLexecute("THEME_SAVESHAPE |" & tInternalThemeName & "| |" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "POL.shp| POLYGON")
                    tShArc.TNLexecute("THEME_SAVEATTRIBUTES |" & tInternalThemeName & "| |" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "POL.att| POLYGON")
                    tGeneralThemes.Item(tInternalThemeName).Path = tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "POL.shp"

                    'save visibility mode
                    tThemeVisba = String.Empty
                    For ThemeIndex = 0 To 3
                        If ShArcMultiViewer.Views(ThemeIndex).Themes.Item(tInternalThemeName).InternalObjects.PolygonsVisible Then
                            tThemeVisba = tThemeVisba & "1"
                        Else
                            tThemeVisba = tThemeVisba & "0"
                        End If
                    Next
                    FileWriter.WriteLine("POLYGON;" & tInternalThemeName & ";" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "POL.shp;" & tThemeVisba)

                    tShArc.TNLexecute("THEME_SAVELEGEND |" & tInternalThemeName & "| |" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "POL.sho| POLYGON")
                    FileWriter.WriteLine("POLYGONLEGEND;" & tInternalThemeName & ";" & tProjectPath & "\" & Replace(tInternalThemeName, " ", "") & "POL.sho")

                End If
            Next
        End If

        '9. Save Raster Thematic Layers
        'For the themes of thematic raster: loop for the themes of thematicraster legend in first View and save info in project file and shapefile
        If tGeneralThemes.CountThemes(False, True, True, False) > 0 Then
            For i = 1 To tGeneralThemes.CountThemes(True, True, True, True)
                If tGeneralThemes.Item(i).ThemeType = ThemeType.Raster Or tGeneralThemes.Item(i).ThemeType = ThemeType.RDE Then
                    ' Rasters are offered for saving only when they were added after loading, or
                    ' when the caller asked for a Save As.
                    If Not tGeneralThemes.Item(i).IsFromProject Or FlagAskUser Then
                        'Save raster file if FlagAskUser=True OR the theme was not defined when project was loaded
                        If MsgBox(My.Resources.InfoSaveRaster & UCase(tGeneralThemes.Item(i).InternalName) & "?", (MsgBoxStyle.YesNo)) = MsgBoxResult.Yes Then
                            ' tThemeVisba briefly holds the active theme's name, so it can be
                            ' activated again after the save dialog.
                            tThemeVisba = tShArc.TNLrequest("THEME_ACTIVE")  'Get active theme (for changing back)
                            tShArc.TNLexecute("THEME_ACTIVATE |" & tGeneralThemes.Item(i).InternalName & "|") 'Activate theme to be save
                            ' CMD_RASTERSAVEAS opens the engine's own save dialog. The chosen file
                            ' is read back afterwards through THEME_RASTERNAME rather than
                            ' returned here.
                            tShArc.DoCommandID(CMD_RASTERSAVEAS)    ' RASTER-SAVEAS command will open a dialog window to let user select name and path
                            tShArc.TNLexecute("THEME_ACTIVATE |" & tThemeVisba & "|") 'Reset initial active theme 
                            tPath = tShArc.TNLrequest("THEME_RASTERNAME |" & tGeneralThemes.Item(i).InternalName & "|") 'Current path of theme 
                            tGeneralThemes.Item(i).Path = tPath
                            'Update theme NAME if the file name chosen by user is modified 
                            'Check if the file name chosen by user changed ... and changes theme internal name
                            tTMName = System.IO.Path.GetFileNameWithoutExtension(tPath)
                            ThemeIndex = 0
                            ' This finds a theme name that no other theme uses. If the file is
                            ' "scene" and another theme already has that name, it tries "scene_1",
                            ' then "scene_2", and so on. It stops at a free name or at the theme's
                            ' own current name.
                            Do While tGeneralThemes.ListThemes.ContainsKey(tTMName) And Not (tTMName = tGeneralThemes.Item(i).InternalName)
                                ThemeIndex = ThemeIndex + 1
                                tTMName = System.IO.Path.GetFileNameWithoutExtension(tPath) & "_" & ThemeIndex
                            Loop
                            If Not (tTMName = tGeneralThemes.Item(i).InternalName) Then
                                ' The engine and the viewer are renamed first, while the list item
                                ' still holds the old name. The item's InternalName must change
                                ' last, because the first two calls look the theme up by that old
                                ' name.
                                tShArc.TNLexecute("THEME_RENAME |" & tGeneralThemes.Item(i).InternalName & "| |" & tTMName & "|")
                                ShArcMultiViewer.ThemeRename(tGeneralThemes.Item(i).InternalName, tTMName)
                                tGeneralThemes.Item(i).InternalName = tTMName
                            End If
                        End If
                        ' This is set even when the user answered No. Later saves with FlagAskUser
                        ' False then skip the raster prompt for this theme.
                        tGeneralThemes.Item(i).IsFromProject = True
                    End If
                    ' Raster line: type;name;path;portion;shortname;date;bands. "-PORTION" and
                    ' "-TRANSLATE" are stripped. An empty date or empty band list still leaves its
                    ' separator, so the field count stays the same.
                    FileWriter.WriteLine(tGeneralThemes.Item(i).ThemeTypeAsString & ";" & tGeneralThemes.Item(i).InternalName & ";" & _
                                         tGeneralThemes.Item(i).Path & ";" & Trim(tGeneralThemes.Item(i).Portion.Replace("-PORTION", "")) & ";" & _
                                         tGeneralThemes.Item(i).ShortName & IIf(tGeneralThemes.Item(i).DateReference <> String.Empty, _
                                         ";" & tGeneralThemes.Item(i).DateReference, ";") & _
                                         IIf(tGeneralThemes.Item(i).ChosenBands <> String.Empty, ";" & Trim(tGeneralThemes.Item(i).ChosenBands.Replace("-TRANSLATE", "")), ";"))
                    If My.Computer.FileSystem.FileExists((tGeneralThemes.Item(i).Path)) Then
                        'Save raster file only if original path exists
                        tShArc.TNLexecute("THEME_SAVERASTERCLR |" & tGeneralThemes.Item(i).InternalName & "| |" & tGeneralThemes.Item(i).Path & "|")
                    End If
                End If
            Next

            'Set raster siplay for ViewsX
            For ThemeIndex = 0 To 3
                ' Each view gets at most one VIEWRASTER line. It is either "VIEWRASTER;n;<rgb
                ' params>;" with the RGB combination in the third field, or
                ' "VIEWRASTER;n;;<theme>" with the first visible raster in the fourth. A view with
                ' neither gets no line.
                tTMName = ShArcMultiViewer.Views(ThemeIndex).ImageCombineRgbThemesParams
                If tTMName <> "" Then
                    FileWriter.WriteLine("VIEWRASTER;" & ThemeIndex & ";" & tTMName & ";")
                Else
                    For i = 1 To tGeneralThemes.CountThemes(True, True, True, True) 'look for the name of the raster theme vizible
                        If tGeneralThemes.Item(i).ThemeType = ThemeType.Raster Or _
                            tGeneralThemes.Item(i).ThemeType = ThemeType.RDE Then
                            If ShArcMultiViewer.Views(ThemeIndex).Themes.Item(tGeneralThemes.Item(i).InternalName).InternalObjects.RasterVisible Then
                                FileWriter.WriteLine("VIEWRASTER;" & ThemeIndex & ";" & ";" & tGeneralThemes.Item(i).InternalName)

                                'in view mode raster must be activated regardless of view mode
                                If Trim(BatchFile) <> String.Empty Then
                                    tShArc.TNLexecute("BATCH_START |" & BatchFile & "|")
                                End If

                                ' Exit For leaves only the theme loop, so the remaining views are
                                ' still checked.
                                Exit For
                            End If
                        End If
                    Next
                End If
            Next
        End If


        '10. Save VELMELIN info
        If tVELMELIN.LCCSpath <> "" Then
            'Save separately each single legend if any single element was previously parameterised
            If tVELMELIN.IsSet(0) Then FileWriter.WriteLine("VELMELIN1;" & tVELMELIN.GetCode(0) & ";" & tVELMELIN.GetUser(0) & ";" & tVELMELIN.GetPerc(0) & ";" & tVELMELIN.GetDiam(0))
            If tVELMELIN.IsSet(1) Then FileWriter.WriteLine("VELMELIN2;" & tVELMELIN.GetCode(1) & ";" & tVELMELIN.GetUser(1) & ";" & tVELMELIN.GetPerc(1) & ";" & tVELMELIN.GetDiam(1))
            If tVELMELIN.IsSet(2) Then FileWriter.WriteLine("VELMELIN3;" & tVELMELIN.GetCode(2) & ";" & tVELMELIN.GetUser(2) & ";" & tVELMELIN.GetPerc(2) & ";" & tVELMELIN.GetDiam(2))
            If tVELMELIN.IsSet(3) Then FileWriter.WriteLine("VELMELIN4;" & tVELMELIN.GetCode(3) & ";" & tVELMELIN.GetUser(3) & ";" & tVELMELIN.GetPerc(3) & ";" & tVELMELIN.GetDiam(3))

            ' The last field holds two indices separated by a space, not a semicolon, for example
            ' "2 0".
            FileWriter.WriteLine("VELMELIN;" & tVELMELIN.LCCSpath & ";" & tVELMELIN.LCCSlegendName & ";" & tVELMELIN.GetIndexActive & " " & tVELMELIN.GetIndexReference)

            If tVELMELIN.GetVersion = LCCSsettings.LCCSversionType.VELMELIN3 Then
                If File.Exists(LccusFile) Then
                    ' Path.ChangeExtension with Nothing drops the extension and its dot.
                    ' For example, C:\Maps\Area.geovis gives
                    ' C:\Maps\Area\VELMELIN_users.txt, which is inside the project sub-folder.
                    tPathLCCSusers = Path.GetFullPath(Path.ChangeExtension(ProjectPathWhereToSave, Nothing) & "\" & Path.GetFileName(LccusFile))
                    ' Under Option Compare Text this comparison ignores case, so a users file that
                    ' is already in the sub-folder is not copied onto itself.
                    If Path.GetFullPath(LccusFile) <> tPathLCCSusers Then
                        ' Overwrite File "VELMELIN_users.txt" file
                        File.Delete(tPathLCCSusers)
                        File.Copy(LccusFile, tPathLCCSusers)
                        'Change the path of LCCSusers to use the local copy
                        LccusFile = tPathLCCSusers
                    End If
                Else
                    LccusFile = String.Empty
                End If
            End If

        End If

        'save reference dates
        Try
            ' Reference dates on or before this threshold count as unset. If the conversion fails,
            ' realDate keeps Date's default value of 1 January 0001, and every date passes the
            ' check.
            realDate = CDate("#01/01/1900#")
        Catch ex As Exception
        End Try
        ' VB's And evaluates both operands, so the date comparison runs even when IsDate is False.
        If IsDate(tVELMELIN(0)) And tVELMELIN(0) > realDate Then
            ' Date.ToString uses the current culture's format, so the saved text depends on the
            ' machine's regional settings.
            FileWriter.WriteLine("REALDATE1;" & tVELMELIN(0).ToString & ";;")
        End If
        If IsDate(tVELMELIN(1)) And tVELMELIN(1) > realDate Then
            FileWriter.WriteLine("REALDATE2;" & tVELMELIN(1).ToString & ";;")
        End If
        If IsDate(tVELMELIN(2)) And tVELMELIN(2) > realDate Then
            FileWriter.WriteLine("REALDATE3;" & tVELMELIN(2).ToString & ";;")
        End If
        If IsDate(tVELMELIN(3)) And tVELMELIN(3) > realDate Then
            FileWriter.WriteLine("REALDATE4;" & tVELMELIN(3).ToString & ";;")
        End If

        'Save legend type selected by user
        Select Case LegendType
            Case Is = 1 'Mode = DDS_STD
                FileWriter.WriteLine("LEGENDTYPE;StandardSingle;;")
            Case Is = 10 'Mode = DDS_VELMELIN_SINGLE
                FileWriter.WriteLine("LEGENDTYPE;VelmelinSingle;;")
            Case Is = 11 'Mode = DDS_VELMELIN_MULTI
                FileWriter.WriteLine("LEGENDTYPE;VelmelinMultiple;;")
        End Select

        'Save fill type selected by user
        Select Case FillType
            Case Is = 0 'Mode = af_def
                FileWriter.WriteLine("FILLTYPE;FromSymbol;;")
            Case Is = 1 'Mode = af_solid
                FileWriter.WriteLine("FILLTYPE;FillSolid;;")
            Case Is = 2 'Mode = af_trasp
                FileWriter.WriteLine("FILLTYPE;FillTrasp;;")
            Case Is = 11 'Mode = af_outline
                FileWriter.WriteLine("FILLTYPE;Outline;;")
        End Select

        'close project file
        FileWriter.Close()

        'Set view as modified is Not necessary and then must be reset to "TRUE" outside this function
        tShArc.Cursor = cur

        If Trim(BatchFile) <> String.Empty Then tShArc.TNLexecute("BATCH_START |" & BatchFile & "|")
        Ok = True

        Return Ok
    End Function

    ''' <summary>
    ''' Opens a project file written by SaveGeoVisProject, line by line the other way round. With
    ''' FlagAskWhatToLoad the user picks the file, and ProjectToLoadPath comes back with it. The open
    ''' project is closed through NewProject (offered for saving first when FlagAskToSaveOld), then
    ''' themes, legends, rasters and VELMELIN settings are loaded, and the views get their mode,
    ''' visibility, legends and rasters. A theme file that moved is asked for by GetPathToUse.
    ''' LegendType, UseAdditionalLegend and FillType come back with the LEGENDTYPE,
    ''' POLYGONLEGENDOVER and FILLTYPE lines. Returns False when no file is chosen or found, or the
    ''' user cancels the closing of the open project.
    ''' </summary>
    Public Function LoadGeoVisProject(ByRef ProjectToLoadPath As String, ByVal CurrentProjectPath As String, ByVal FlagAskWhatToLoad As Boolean, _
                                      ByVal FlagAskToSaveOld As Boolean, ByRef ShArcMultiViewer As Object, ByVal BatchFile As String, _
                                      ByRef LegendType As Object, ByRef UseAdditionalLegend As Boolean, ByRef FillType As Object, _
                                      ByVal LccusFile As String) As Boolean
        Dim ProjectLines As New List(Of String())
        Dim LoadedThemes As New Collection
        Dim tLine() As String
        Dim tPath As String
        Dim tName As String
        Dim ThemeIndex As Integer

        '1. Asks the user which project to open
        If FlagAskWhatToLoad Then
            OpenFileDialog.Filter = My.Resources.FilterGeoVisProject
            OpenFileDialog.FileName = ProjectToLoadPath
            OpenFileDialog.CheckFileExists = True
            If OpenFileDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then Return False
            ProjectToLoadPath = OpenFileDialog.FileName
        End If
        If Not File.Exists(ProjectToLoadPath) Then Return False

        '2. Closes the open project and starts from an empty one with the three working layers
        If NewProject(CurrentProjectPath, ShArcMultiViewer, BatchFile, LegendType, LccusFile, FlagAskToSaveOld) = String.Empty Then Return False
        If Trim(BatchFile) <> String.Empty Then tShArc.TNLexecute("BATCH_STOP")
        UseAdditionalLegend = False

        ' Fields past the end of a line read as empty. MainLayer, SamplesLayer and ExtraLayer stand
        ' for the three working layers.
        For Each tText As String In File.ReadAllLines(ProjectToLoadPath)
            tLine = Split(tText & ";;;;;;", ";")
            Select Case tLine(1)
                Case "MainLayer" : tLine(1) = tMainLayer
                Case "SamplesLayer" : tLine(1) = tSamplesLayer
                Case "ExtraLayer" : tLine(1) = tExtraLayer
            End Select
            ProjectLines.Add(tLine)
        Next

        '3. Themes, legends, rasters and VELMELIN settings
        For Each tLine In ProjectLines
            Select Case tLine(0)
                Case "POLYGON", "POINT", "ARC"
                    tPath = GetPathToUse(tLine(2), ProjectToLoadPath)
                    ' Step 8 of the save writes the working layers again under their own names, so
                    ' each theme and feature is loaded once.
                    If tPath <> String.Empty And Not LoadedThemes.Contains(tLine(1) & ";" & tLine(0)) Then
                        LoadedThemes.Add(tLine(1), tLine(1) & ";" & tLine(0))
                        If Not tGeneralThemes.ListThemes.ContainsKey(tLine(1)) Then tGeneralThemes.NewTheme(tLine(1), False, ThemeType.Reference)
                        tShArc.TNLexecute("THEME_LOADSHAPE |" & tLine(1) & "| |" & tPath & "| " & tLine(0))
                        If File.Exists(Path.ChangeExtension(tPath, ".att")) Then tShArc.TNLexecute("THEME_LOADATTRIBUTES |" & tLine(1) & "| |" & Path.ChangeExtension(tPath, ".att") & "| " & tLine(0))
                        tGeneralThemes.Item(tLine(1)).Path = tPath
                    End If

                Case "POLYGONLEGEND", "POINTLEGEND", "ARCLEGEND", "POLYGONLEGENDOVER"
                    tPath = GetPathToUse(tLine(2), ProjectToLoadPath)
                    ' POLYGONLEGENDOVER goes to the POLYGONOVER legend.
                    If tPath <> String.Empty And tGeneralThemes.ListThemes.ContainsKey(tLine(1)) Then tShArc.TNLexecute("THEME_LOADLEGEND |" & tLine(1) & "| |" & tPath & "| " & Replace(tLine(0), "LEGEND", ""))
                    If tLine(0) = "POLYGONLEGENDOVER" Then UseAdditionalLegend = True

                Case "RASTER", "RDE"
                    ' Raster line: type;name;path;portion;shortname;date;bands. The path of an RDE
                    ' theme is the RaDEx connect command, which is sent again.
                    tPath = tLine(2)
                    If tLine(0) = "RASTER" Then tPath = GetPathToUse(tLine(2), ProjectToLoadPath)
                    If tPath <> String.Empty Then
                        tName = tGeneralThemes.NewTheme(tLine(1), False, IIf(tLine(0) = "RDE", ThemeType.RDE, ThemeType.Raster))
                        If tLine(0) = "RDE" Then
                            tShArc.TNLexecute(tPath)
                        Else
                            tGeneralThemes.Item(tName).LoadRaster(tShArc, tPath, False, IIf(tLine(3) <> "", "-PORTION " & tLine(3), ""), IIf(tLine(6) <> "", "-TRANSLATE " & tLine(6), ""))
                        End If
                        tGeneralThemes.Item(tName).Path = tPath
                        tGeneralThemes.Item(tName).Portion = tLine(3)
                        tGeneralThemes.Item(tName).ShortName = tLine(4)
                        tGeneralThemes.Item(tName).DateReference = tLine(5)
                        tGeneralThemes.Item(tName).IsFromProject = True
                    End If

                Case "VELMELIN1", "VELMELIN2", "VELMELIN3", "VELMELIN4"
                    tVELMELIN.EditSettings(CInt(Right(tLine(0), 1)) - 1, tLine(1) & " " & tLine(2) & " " & tLine(3) & " " & tLine(4))

                Case "VELMELIN"
                    ' The last field holds the active and the reference index, for example "2 0".
                    tVELMELIN.SetIndexActive(CInt(Split(tLine(3), " ")(0)))
                    tVELMELIN.SetIndexReference(CInt(Split(tLine(3), " ")(1)))
                    tVELMELIN.ApplySettings(tShArc, tMainLayer, GetPathToUse(tLine(1), ProjectToLoadPath), tLine(2))

                Case "REALDATE1", "REALDATE2", "REALDATE3", "REALDATE4"
                    tVELMELIN(CInt(Right(tLine(0), 1)) - 1) = tLine(1)

                Case "LEGENDTYPE"
                    Select Case tLine(1)
                        Case "StandardSingle" : LegendType = 1
                        Case "VelmelinSingle" : LegendType = 10
                        Case "VelmelinMultiple" : LegendType = 11
                    End Select

                Case "FILLTYPE"
                    Select Case tLine(1)
                        Case "FromSymbol" : FillType = 0
                        Case "FillSolid" : FillType = 1
                        Case "FillTrasp" : FillType = 2
                        Case "Outline" : FillType = 11
                    End Select
            End Select
        Next

        '4. Every view lists the themes now loaded, with no raster shown until VIEWRASTER says so
        For ThemeIndex = 0 To 3
            ShArcMultiViewer.Views(ThemeIndex).RefreshThemesList()
            For Each tTheme As ThemesPRO.Theme In tGeneralThemes.ListThemes.Values
                If tTheme.ThemeType = ThemeType.Raster Or tTheme.ThemeType = ThemeType.RDE Then ShArcMultiViewer.Views(ThemeIndex).Item(tTheme.InternalName).InternalObjects.RasterVisible = False
            Next
        Next

        '5. View mode, extent, and visibility, legends and rasters of each view
        For Each tLine In ProjectLines
            Select Case tLine(0)
                Case "VIEWERMODE"
                    ShArcMultiViewer.ViewMode = [Enum].Parse(GetType(GeoVIS.MultiViewerMode), tLine(3))
                    ShArcMultiViewer.Views(CInt(tLine(2))).Activate = True

                Case "EXTENTS"
                    tShArc.TNLexecute("ZOOM_WINDOW " & Replace(tLine(1), "|", " "))

                Case "POLYGON", "POINT", "ARC"
                    ' One character per view sets PolygonsVisible, PointsVisible or ArcsVisible.
                    If ShArcMultiViewer.Views(0).Item(tLine(1)) IsNot Nothing Then
                        For ThemeIndex = 0 To 3
                            CallByName(ShArcMultiViewer.Views(ThemeIndex).Item(tLine(1)).InternalObjects, StrConv(tLine(0), VbStrConv.ProperCase) & "sVisible", CallType.Set, Mid(tLine(3), ThemeIndex + 1, 1) = "1")
                        Next
                    End If

                Case "POLYGONLEGEND0", "POLYGONLEGEND1", "POLYGONLEGEND2", "POLYGONLEGEND3"
                    ShArcMultiViewer.Views(CInt(Right(tLine(0), 1))).Item(tLine(1)).LegendPolygonPath = GetPathToUse(tLine(2), ProjectToLoadPath)

                Case "POINTLEGEND0", "POINTLEGEND1", "POINTLEGEND2", "POINTLEGEND3"
                    ShArcMultiViewer.Views(CInt(Right(tLine(0), 1))).Item(tLine(1)).LegendPointPath = GetPathToUse(tLine(2), ProjectToLoadPath)

                Case "VIEWRASTER"
                    ' Either the RGB combination of the view or the raster it shows.
                    If tLine(2) <> String.Empty Then
                        ShArcMultiViewer.Views(CInt(tLine(1))).ImageCombineRgbThemesParams = tLine(2)
                    ElseIf ShArcMultiViewer.Views(CInt(tLine(1))).Item(tLine(3)) IsNot Nothing Then
                        ShArcMultiViewer.Views(CInt(tLine(1))).Item(tLine(3)).InternalObjects.RasterVisible = True
                    End If
            End Select
        Next
        ' The active view shows its own visibility and legends.
        ShArcMultiViewer.ActiveView.RefreshControl()

        If Trim(BatchFile) <> String.Empty Then tShArc.TNLexecute("BATCH_START |" & BatchFile & "|")

        Return True
    End Function


#End Region

End Class
