' Steps a cursor through a list of polygon unique IDs (CURlist, with CURid as its 1-based
' position), selecting and zooming the map to each entry and dropping entries that no longer
' select anything. It also stores values under a per-user registry subkey, keeps a de-duplicated
' list of recent project files, and turns the map control's interaction state into tool-name
' strings that drive menu checks and Google overlay settings. It also switches edit handles and
' appends to a user-level and a project-level history log. State is shared through
' DichiarazioniGeoVIS.Settings, GoogleInterface and PreviousInteractState. Option Compare Text
' makes every "=" and Select Case on strings here case-insensitive.
Option Compare Text
Option Explicit On
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports BralaRo.GeoVIS
Imports BralaRo.GeoVISpro
Imports QUARELIO


Partial Module MainInterface

    ''' <summary>
    ''' Values passed to CurManageTools, each choosing how CURid is changed before the map view is
    ''' refreshed; the member names are used exactly as spelled.
    ''' </summary>
    Public Enum CurMoveToIDEnum As Integer
        MoveFirst
        MoevPrevious
        MoveNext
        MoveLast
        DelItem
        Locate
    End Enum

    ''' <summary>
    ''' EnableReset True enables the cursor navigation menu items and shows the toolbar buttons;
    ''' False hides and disables them. Menu items are addressed by their string keys through
    ''' ToolMenuEnable.
    ''' </summary>
    Public Sub CurEnableTools(ByVal EnableReset As Boolean)

        '*********************************
        'Attiva o disattiva i menu' e i tools correlati al DataSourceType.CustomCUR

        'MenuTools
        ToolMenuEnable("MCMLresetCur", EnableReset)
        ' Restore is the one item driven by the inverse flag, so exactly one of reset and restore
        ' is enabled at any time.
        ToolMenuEnable("MCMLrestoreCur", Not EnableReset)
        ToolMenuEnable("MCMLfirstCur", EnableReset)
        ToolMenuEnable("MCMLnextCur", EnableReset)
        ToolMenuEnable("MCMLpreviousCur", EnableReset)
        ToolMenuEnable("MCMLlastCur", EnableReset)
        ToolMenuEnable("MCMLdelitemCur", EnableReset)
        ToolMenuEnable("MCMLshowCur", EnableReset)

        'OpenTools
        MainForm.CURfirst.Visible = EnableReset
        MainForm.CURprevious.Visible = EnableReset
        MainForm.CURprogress.Visible = EnableReset
        MainForm.CURnext.Visible = EnableReset
        MainForm.CURlast.Visible = EnableReset
        MainForm.CURdelitem.Visible = EnableReset
        '*********************************

    End Sub

    ''' <summary>
    ''' Moves CURid as Tipo requests, updates the progress bar, then selects the polygon whose
    ''' TNSHARCUNIQUEID equals CURlist.Item(CURid) in LayerMain and zooms to it. If nothing is
    ''' selected, that entry is removed and the routine calls itself with Locate. FindID is read
    ''' only by Locate.
    ''' </summary>
    Public Sub CurManageTools(ByVal Tipo As CurMoveToIDEnum, Optional ByVal FindID As Integer = -1)

        '*********************************
        'Routine per la gestione di CUR

        If DichiarazioniGeoVIS.Settings.CURlist.Count < 1 Then

            'Nessun elemento in lista
            AudioUtilities.Beep()
            ' An empty list returns here for every Tipo, so DelItem never asks for confirmation
            ' and the progress bar is never given a Maximum of 0.
            Return

        End If

        Select Case Tipo
            Case CurMoveToIDEnum.MoveFirst 'MoveFirst
                ' No bounds check is needed because the guard above ensures at least one entry.
                DichiarazioniGeoVIS.Settings.CURid = 1

            Case CurMoveToIDEnum.MoevPrevious 'MoevPrevious
                If DichiarazioniGeoVIS.Settings.CURid > 1 Then
                    ' Clamps while stepping back. With Count 5, CURid 3 becomes 2, CURid 6 becomes
                    ' 5 by decrement, CURid 9 jumps to 5, and CURid 1 or less is set to 1.
                    If DichiarazioniGeoVIS.Settings.CURid <= DichiarazioniGeoVIS.Settings.CURlist.Count + 1 Then
                        DichiarazioniGeoVIS.Settings.CURid -= 1
                    Else
                        DichiarazioniGeoVIS.Settings.CURid = DichiarazioniGeoVIS.Settings.CURlist.Count
                    End If
                Else
                    DichiarazioniGeoVIS.Settings.CURid = 1
                End If

            Case CurMoveToIDEnum.MoveNext 'MoveNext
                ' Stops at the last entry. With Count 5, CURid 4 becomes 5, while CURid 5 or 8 is
                ' set to 5.
                If DichiarazioniGeoVIS.Settings.CURid < DichiarazioniGeoVIS.Settings.CURlist.Count Then
                    DichiarazioniGeoVIS.Settings.CURid += 1
                Else
                    DichiarazioniGeoVIS.Settings.CURid = DichiarazioniGeoVIS.Settings.CURlist.Count
                End If

            Case CurMoveToIDEnum.MoveLast 'MoveLast
                DichiarazioniGeoVIS.Settings.CURid = DichiarazioniGeoVIS.Settings.CURlist.Count

            Case CurMoveToIDEnum.DelItem 'DelItem
                If MsgBox(My.Resources.InfoCURconfirmDelete, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Return
                Else
                    ' Removal happens only for an in-range CURid. After removal, CURid is clamped
                    ' to the new Count. With 3 entries and CURid 3, the new Count is 2 and CURid
                    ' becomes 2. With CURid 1 or 2, it stays put and now points at the entry that
                    ' followed the deleted one.
                    If DichiarazioniGeoVIS.Settings.CURid >= 1 And DichiarazioniGeoVIS.Settings.CURid <= DichiarazioniGeoVIS.Settings.CURlist.Count Then
                        DichiarazioniGeoVIS.Settings.CURlist.Remove(CInt(DichiarazioniGeoVIS.Settings.CURid))
                        If DichiarazioniGeoVIS.Settings.CURid >= DichiarazioniGeoVIS.Settings.CURlist.Count Then
                            DichiarazioniGeoVIS.Settings.CURid = DichiarazioniGeoVIS.Settings.CURlist.Count
                        End If
                        ' When the last entry was deleted, CURid is 0 and there is no position to
                        ' show. Returning leaves the progress bar and map as they were.
                        If DichiarazioniGeoVIS.Settings.CURlist.Count < 1 Then
                            Return
                        End If
                    End If
                End If

            ' Also used by the recursive call below to show whatever entry has moved into the
            ' current position.
            Case CurMoveToIDEnum.Locate
                ' Only positions from 1 to Count are accepted. Any other FindID beeps and
                ' leaves CURid and the view unchanged.
                If FindID >= 1 And FindID <= DichiarazioniGeoVIS.Settings.CURlist.Count Then
                    DichiarazioniGeoVIS.Settings.CURid = FindID
                Else
                    AudioUtilities.Beep()
                    Return
                End If

        End Select

        ' Minimum is set before Maximum and Value, so Value (CURid) must already lie within
        ' 1..Count, which the cases above keep.
        MainForm.CURprogress.Minimum = 1
        MainForm.CURprogress.Maximum = DichiarazioniGeoVIS.Settings.CURlist.Count
        MainForm.CURprogress.Value = DichiarazioniGeoVIS.Settings.CURid
        MainForm.CURprogress.ToolTipText = DichiarazioniGeoVIS.Settings.CURid & "/" & DichiarazioniGeoVIS.Settings.CURlist.Count

        'Gestione della visualizzazione del poligono nella finestra principale
        MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")
        ' Drawing is switched off before selecting and zooming so the intermediate steps are not
        ' painted. With LayerMain "Parcels" and item 42 the command reads "THEME_SELECTION_BYVALUE
        ' |Parcels| POLYGON TNSHARCUNIQUEID = 42".
        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & DichiarazioniGeoVIS.Settings.LayerMain & "| POLYGON TNSHARCUNIQUEID = " & DichiarazioniGeoVIS.Settings.CURlist.Item(DichiarazioniGeoVIS.Settings.CURid))

        'NO REDRAW
        MainForm.ShArcMultiViewerMain.SuspendRedraw = True
        ' Zooms to the selected polygon's extent, then widens the view with one ZOOM_OUT. Redraw
        ' on the multi-viewer stays suspended until linked viewers are matched to the same cell
        ' size.
        MainForm.ShArcMF.TNLexecute("ZOOM_THEME_SELECTED |" & DichiarazioniGeoVIS.Settings.LayerMain & "|")
        MainForm.ShArcMF.TNLexecute("ZOOM_OUT")

        'CARICA IMMAGINI
        MainForm.ShArcMultiViewerMain.LinkedViewersSameCellSize()
        MainForm.ShArcMultiViewerMain.SuspendRedraw = False
        'REDRAW and ++RDE
        MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")

        'Verifica che ci sia un poligono selezionato
        If MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" & DichiarazioniGeoVIS.Settings.LayerMain & "| POLYGON") < 1 Then

            'Cancella il valore dell'UNIQUEID da CURlist
            DichiarazioniGeoVIS.Settings.CURlist.Remove(CInt(DichiarazioniGeoVIS.Settings.CURid))

            'Chiama nuovamente la routine di aggiornamento
            MsgBox(My.Resources.InfoCurPolygonNotFound, MsgBoxStyle.Exclamation)
            ' The entry at CURid was just removed, so the same position now holds the next ID. If
            ' CURid now exceeds Count, Locate beeps and leaves the view. If the list is empty, the
            ' first guard beeps. Each pass removes one entry, so recursion depth is bounded by the
            ' list length.
            CurManageTools(CurMoveToIDEnum.Locate, DichiarazioniGeoVIS.Settings.CURid)

        End If

        '*********************************

    End Sub

    ''' <summary>
    ''' Writes Value under a CurrentUser subkey built from a fixed prefix plus GroupName, creating
    ''' the subkey if needed. Returns True only after the value has been written and the key closed.
    ''' </summary>
    Public Function SaveSetting(ByVal GroupName As String, ByVal KeyName As String, ByVal Value As String) As Boolean

        Dim regkey As Microsoft.Win32.RegistryKey = Nothing
        Dim retCode As Boolean = False
        Dim ex As System.Exception

        '*********************************
        'Routine per il salvataggio delle impostazioni nel Registro personale dell'utente corrente.
        'Da richiamare con la seguente sintassi:
        '            SaveSetting("GROUPNAME","KEYNAME","Value")

        GroupName = Trim(GroupName)
        KeyName = Trim(KeyName)

        ' Group and key names are trimmed first, so names made only of spaces are rejected here as
        ' well.
        If GroupName = "" Or KeyName = "" Then
            Return False
        End If

        ' An empty or Nothing Value is stored as a single space. LoadSetting therefore returns " "
        ' for it, not an empty string.
        If Value = String.Empty Then Value = " "

        Try
            'Cerca il KEY DI REGISTRY HKEY_CURRENT_USER\SOFTWARE\...
            regkey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\\GeoVIS2008\\" & GroupName)
        Catch ex
            ' Only failures to open or create the subkey are caught. Errors from SetValue
            ' propagate to the caller.
            Return False
        End Try

        If Not regkey Is Nothing Then

            'Scrive un elemento all'interno del Registry
            regkey.SetValue(KeyName, Value)

            'Chiude il gruppo
            regkey.Close()

            retCode = True
        End If

        Return retCode

    End Function

    ''' <summary>
    ''' Reads KeyName from the same subkey SaveSetting uses. It returns DefaultValue when the value
    ''' is absent, and Nothing when a name is blank or the subkey cannot be opened. Because
    ''' CreateSubKey is used, reading a missing group creates it empty.
    ''' </summary>
    Public Function LoadSetting(ByVal GroupName As String, ByVal KeyName As String, Optional ByVal DefaultValue As String = "") As String

        '*********************************
        'Load setting value from the Registry.
        'Restituisce il valore della variabile CONFIG salvata col nome KeyName
        'Richiamo da:
        '            LoadSetting("CONGIG","KeyName")

        Dim regkey As Microsoft.Win32.RegistryKey = Nothing
        Dim retCode As String = Nothing
        Dim ex As System.Exception

        ' The default is in place before any check, so a missing value yields DefaultValue without
        ' further handling.
        retCode = DefaultValue

        GroupName = Trim(GroupName)
        KeyName = Trim(KeyName)
        If GroupName = "" Or KeyName = "" Then
            Return Nothing
        End If

        Try
            'Cerca il KEY DI REGISTRY HKEY_CURRENT_USER\SOFTWARE\...
            regkey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\\GeoVIS2008\\" & GroupName)
        Catch ex
            retCode = Nothing
            ' Exit Function returns the function's own implicit result, which is Nothing here, not
            ' the retCode variable.
            Exit Function
        End Try

        If Not regkey Is Nothing Then

            'Legge il valore all'interno del Registry
            retCode = regkey.GetValue(KeyName, DefaultValue)
            regkey.Close()

        End If

        Return retCode

    End Function


    ''' <summary>
    ''' Keeps a most-recent-first list of existing project files. Slot 0 holds LoadedProject, and
    ''' slots 1..NumMemo hold the stored LastProject0..LastProject(NumMemo-1). Missing files and
    ''' case-insensitive duplicates are dropped, then slots 0..NumMemo are written back. With
    ''' NumMemo 3, stored A, B, C and new B, it writes B, A, C and then " " for the unused slot.
    ''' </summary>
    Public Function SaveSettingLoadedProject(ByVal LoadedProject As String) As Boolean

        Dim GeoVISlastvisualized(CInt(DichiarazioniGeoVIS.Settings.NumMemo)) As String
        Dim GeoVISlastvisualized1(CInt(DichiarazioniGeoVIS.Settings.NumMemo)) As String
        Dim i, a, c As Integer
        Dim Exist As Boolean

        '*********************************
        'Routine di memorizzazione setting x limitare lo start delle ultime 20 sessioni di lavoro GeoVIS
        'Da NON utilizzare SaveSetting("CONFIG","LastProject",LoadedProject)
        '   ma inserire il parametro in una serie di LastProject che sale N partendo dall'ultima

        If Not IO.File.Exists(LoadedProject) Then
            ' A path that does not exist changes nothing in the registry. The function returns
            ' False on this path as well as at its end.
            Exit Function
        End If

        'Legge i canpi GEOVIS_LAST_VISUALIZED memorizzati nel registro
        GeoVISlastvisualized(0) = LoadedProject

        For i = 1 To DichiarazioniGeoVIS.Settings.NumMemo
            GeoVISlastvisualized(i) = LoadSetting("Interface", "LastProject" & i - 1)
        Next

        'Cerca i paramtri da azzerare
        a = -1
        For i = 0 To DichiarazioniGeoVIS.Settings.NumMemo
            If IO.File.Exists(GeoVISlastvisualized(i)) Then
                Exist = False
                For c = 0 To a
                    ' The inner loop compares against entries kept so far (0..a), so only the
                    ' first occurrence of a path survives. Slot 0 comes first, which moves a
                    ' reopened project to the top.
                    If String.Equals(GeoVISlastvisualized(i), GeoVISlastvisualized1(c), StringComparison.CurrentCultureIgnoreCase) Then Exist = True : Exit For
                Next
                If Exist = False Then a = a + 1 : GeoVISlastvisualized1(a) = Trim(GeoVISlastvisualized(i))
            End If
        Next

        'Mette in memoria le ultime N projects
        For i = 0 To DichiarazioniGeoVIS.Settings.NumMemo
            ' Unfilled slots are Nothing, and SaveSetting stores them as " ". File.Exists(" ") is
            ' False, so those slots are discarded on the next call.
            Call SaveSetting("Interface", "LastProject" & i, GeoVISlastvisualized1(i))
        Next

        Return False

        '*********************************

    End Function


    ''' <summary>
    ''' Asks the map control for its interaction state as a string. A value of "0" is reported as
    ''' appGoogle while GoogleInterface is True. Any other value is converted implicitly to the
    ''' enum's integer value.
    ''' </summary>
    Public Function GetCurrentInteractState() As ShArcStateEnum

        '*********************************
        'Get the current "routine"
        Dim RecValue As String
        RecValue = MainForm.ShArcMF.TNLrequest("INTERACT_STATE")
        If GoogleInterface = True And RecValue = "0" Then
            Return ShArcStateEnum.appGoogle
        Else
            Return RecValue
        End If
        '*********************************

    End Function

    ''' <summary>
    ''' Maps an interaction state to the tool name used by ToolMenuCheck and ManageInteractState.
    ''' Several states share a name, such as point and box selection or both merge steps. States not
    ''' listed return an empty string.
    ''' </summary>
    Public Function TranslateInteractState(ByVal curStatus As ShArcStateEnum) As String

        Dim StateString As String = String.Empty

        Select Case curStatus

            'CUSTOM ROUTINE
            Case ShArcStateEnum.tnNone
                ' With the Google interface active, the idle state counts as Google mode, matching
                ' GetCurrentInteractState.
                If GoogleInterface Then StateString = "GOGLmode" Else StateString = "IACTdigitStop"
            Case ShArcStateEnum.customVelmelinCoding
                StateString = "LCCScoding"
            Case ShArcStateEnum.customCoverBySample
                StateString = "CoverBySample"

                'ShArcMultiViewer ACTIVING GOOGLE ROUTINE
            Case ShArcStateEnum.appGoogle
                StateString = "GOGLmode"

                'ShArcMap STANDARD ROUTINE
            Case ShArcStateEnum.tnZoomRectOut
                StateString = "ZOOMrect"

            Case ShArcStateEnum.tnZoomDynamicPanning, ShArcStateEnum.tnZoomPan
                StateString = "ZOOMpan"

            Case ShArcStateEnum.tnZoomInOut
                StateString = "ZOOMinOut"

            Case ShArcStateEnum.tnMeasureLine
                StateString = "MEASdist"

            Case ShArcStateEnum.tnMeasureRect
                StateString = "MEASrect"

            Case ShArcStateEnum.tnMeasurePolygon
                StateString = "MEASpoly"

            Case ShArcStateEnum.tnFeatureInfo, ShArcStateEnum.tnIdentify
                StateString = "IACTidentify"

            Case ShArcStateEnum.tnSelectionPoint
                StateString = "POLSselect"

            Case ShArcStateEnum.tnSelectionBox
                StateString = "POLSselect"

            Case ShArcStateEnum.tnSelectionPolygon
                StateString = "POLSselectBYPOL"

            Case ShArcStateEnum.tnSelectionRubber
                ' The same rubber-band state yields one of two tool names, depending on
                ' IsBlindRubber.
                If IsBlindRubber Then StateString = "POLSselectBYBLINDRUBBER" Else StateString = "POLSselectBYRUBBER"


            Case ShArcStateEnum.tnPointAdd
                StateString = "PNTSadd"
            Case ShArcStateEnum.tnArcAdd
                StateString = "ARCSadd"
            Case ShArcStateEnum.tnPolygonAdd
                StateString = "POLSadd"

            Case ShArcStateEnum.tnMagicWand
                StateString = "POLSwand"

            Case ShArcStateEnum.tnMagicWandManual
                StateString = "POLSwand"

            Case ShArcStateEnum.tnPolygonAddVertex
                StateString = "POLSaddVertex"

            Case ShArcStateEnum.tnPolygonDelVertex
                StateString = "POLSdelVertex"

            Case ShArcStateEnum.tnPolygonSplit
                StateString = "POLSsplit"

            Case ShArcStateEnum.tnPolygonSplitCutArc
                StateString = "POLSsplit"

            Case ShArcStateEnum.tnPolygonMerge1st
                StateString = "POLSmerge"

            Case ShArcStateEnum.tnPolygonMerge2nd
                StateString = "POLSmerge"

            Case ShArcStateEnum.tnPolygonDelete
                StateString = "POLSdel"

            Case ShArcStateEnum.tnGCPAdd
                StateString = "GCPSadd"

            Case ShArcStateEnum.tnLinkAdd
                StateString = "LINKadd"

            Case ShArcStateEnum.tnRasterClipRect
                StateString = "RTLSclip"

        End Select

        Return StateString

    End Function

    ''' <summary>
    ''' Translates curStatus, adjusts the Google overlay, undoes side effects of the previous tool,
    ''' records the new tool name, hides the rubber resize buttons and checks the matching menu
    ''' item. An untranslatable state leaves everything unchanged.
    ''' </summary>
    Public Sub ManageInteractState(ByVal curStatus As ShArcStateEnum, Optional ByVal FlagOnlyTraduce As Boolean = False)

        Dim newStatus As String = String.Empty

        '*********************************
        'Routine per la gestione dello stato di interazione tra il modulo 
        'e le attivita' interne a shArcViewerActiveX 

        newStatus = TranslateInteractState(curStatus)
        If newStatus = String.Empty Then Exit Sub

        ' Since tnNone also translates to GOGLmode while GoogleInterface is True, the idle state
        ' is handled as appGoogle below, and the Google interface is kept.
        If newStatus = "GOGLmode" Then
            curStatus = ShArcStateEnum.appGoogle
        End If

        ' When the overlay is open and another tool is chosen, Google mode is switched off and the
        ' overlay is made transparent at GoogleAlphaTransp. When the overlay is closed, only the
        ' flag and alpha are reset.
        If MainForm.ShArcMF.TNLrequest("GOOGLE_INTERFACE_ISOPEN") = "1" Then
            If Not curStatus = ShArcStateEnum.appGoogle Then
                GoogleInterface = False
                MainForm.ShArcMF.TNLexecute("GOOGLE_INTERACT_STATUS TRANSPARENT")
                MainForm.ShArcMF.TNLexecute("GOOGLE_ALPHA " & GoogleAlphaTransp)
            End If
        Else
            GoogleInterface = False
            MainForm.ShArcMF.TNLexecute("GOOGLE_ALPHA " & GoogleAlphaTransp)
        End If

        'Check if initialize...
        If Not PreviousInteractState = String.Empty Then

            ' PreviousInteractState holds the tool name from the last call and is empty on the
            ' first call. Leaving the raster clip tool re-enables the themes through
            ' SetActiveTheme.
            Select Case PreviousInteractState

                Case "RTLSclip" 'Enable the uploadables themes
                    SetActiveTheme(DichiarazioniGeoVIS.ThemeActivationType.ByCombo, "", True, True, True, True, False)

            End Select

        End If

        ' Stored only after the check above, so that check still sees the old tool.
        PreviousInteractState = newStatus

        'ENABLE/DISABLE SELECTED TOOLS
        Select Case newStatus

            ' The enlarge and reduce buttons stay as they are only for the plain rubber selection.
            ' Every other tool, including the blind rubber, hides them.
            Case "POLSselectBYRUBBER"
                'Nothing to do...
            Case Else
                MainForm.RUBBERenlarge.Visible = False
                MainForm.RUBBERreduce.Visible = False

        End Select

        'Check ToolMenu
        If ToolMenuCheckedColl.Count > 0 Then
            ' The menu check runs only when ToolMenuCheckedColl holds items.
            ToolMenuCheck(newStatus, True)
        End If

        '*********************************

    End Sub

    ''' <summary>
    ''' The point, arc and polygon edit handles are always switched together, all on or all off.
    ''' </summary>
    Public Sub EditHandleAll(ByVal Enable As Boolean)

        If Enable Then
            MainForm.ShArcMF.TNLexecute("EDITHANDLE_POINTS YES")
            MainForm.ShArcMF.TNLexecute("EDITHANDLE_ARCS YES")
            MainForm.ShArcMF.TNLexecute("EDITHANDLE_POLYGONS YES")
        Else
            MainForm.ShArcMF.TNLexecute("EDITHANDLE_POINTS NO")
            MainForm.ShArcMF.TNLexecute("EDITHANDLE_ARCS NO")
            MainForm.ShArcMF.TNLexecute("EDITHANDLE_POLYGONS NO")
        End If

    End Sub

    ''' <summary>
    ''' Appends one line to History.txt in DirUserData (a date column, a project-name column and the
    ''' text), then to History.txt in ProjectFolder if that folder exists (without the project
    ''' column). An empty StringToMemo writes a blank line, and 100 dashes write a separator. A
    ''' header is written when Initialize is True, when the file is missing, or after the user log
    ''' is rotated.
    ''' </summary>
    Public Sub HistoryMemo(ByVal StringToMemo As String, Optional ByVal Initialize As Boolean = False)

        '*********************************
        Dim Dates As String
        Dim LogFullPath As String
        Dim sw As System.IO.StreamWriter
        Dim LogProject As String
        Dim SpaceToJump As Long
        Dim MemoText As String
        Dim fi As System.IO.FileInfo
        Dim dtsMsg As String = String.Empty
        Dim Data As DateTime = Now()

        'Date CONVERSION
        Dates = Data.ToString

        'Limite per il log toggle su 1Mb = 1048576 -> 1000000 byte

        'Project name
        LogProject = System.IO.Path.GetFileNameWithoutExtension(DichiarazioniGeoVIS.Settings.ProjectPath)

        'Write history path archive on user's app data [\GeoVIS\History\History.txt]
        LogFullPath = DichiarazioniGeoVIS.Settings.DirUserData & "History.txt"

        If System.IO.File.Exists(LogFullPath) Then

            'Check if file size exceed 1Mb
            If Initialize = True Then
                'Delete file log and restart log
                System.IO.File.Delete(LogFullPath)
            Else
                'Check if file need to be deleted
                fi = New System.IO.FileInfo(LogFullPath)
                ' A user log larger than 1,000,000 bytes (for example 1,200,000) triggers the
                ' prompt. Choosing Cancel keeps appending, and the prompt returns on the next
                ' call.
                If fi.Length > 1000000 Then

                    'Clear the fileinfo class
                    fi = Nothing
                    ' A YesNoCancel box returns only Yes, No or Cancel, so the Abort, Retry and
                    ' Ignore branches are never reached.
                    Select Case MsgBox(My.Resources.InfoHistoryAskSaving, MsgBoxStyle.YesNoCancel)
                        Case MsgBoxResult.Cancel
                            Exit Select
                        Case MsgBoxResult.Abort 'Missing message
                            Exit Select
                        Case MsgBoxResult.Retry 'Missing message
                            Exit Select
                        Case MsgBoxResult.Ignore 'Missing message
                            Exit Select
                        Case MsgBoxResult.Yes
                            'Save copy
                            MainForm.SaveFileDialog1.Filter = My.Resources.FilterTXT
                            MainForm.SaveFileDialog1.OverwritePrompt = True
                            ' Month and day are not zero-padded, so month 3 gives "_3_" in the
                            ' suggested name.
                            MainForm.SaveFileDialog1.FileName = "History_" & Year(Now) & "_" & Month(Now) & "_" & DateAndTime.Day(Now) & ".txt"

                            ' Cancelling the dialog keeps the oversized log without a new header.
                            If MainForm.SaveFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then
                                Exit Select
                            End If

                            ' The chosen folder is remembered under Interface/LastOpenedFolder.
                            SaveSetting("Interface", "LastOpenedFolder", System.IO.Path.GetDirectoryName(MainForm.SaveFileDialog1.FileName))
                            ' The existing target is deleted first because File.Copy without an
                            ' overwrite flag throws when the destination exists.
                            If System.IO.File.Exists(MainForm.SaveFileDialog1.FileName) Then
                                System.IO.File.Delete(MainForm.SaveFileDialog1.FileName)
                            End If
                            System.IO.File.Copy(LogFullPath, MainForm.SaveFileDialog1.FileName)
                            System.IO.File.Delete(LogFullPath)
                            dtsMsg = My.Resources.InfoHistorySaved & MainForm.SaveFileDialog1.FileName
                            ' Initialize stays True for the project-folder log below as well, so
                            ' that log also gets a new header and the saved-copy message.
                            Initialize = True

                        Case MsgBoxResult.No
                            If System.IO.File.Exists(LogFullPath) Then
                                System.IO.File.Delete(LogFullPath)
                            End If
                            dtsMsg = My.Resources.InfoHistoryDeleted
                            Initialize = True
                    End Select

                End If

            End If

        Else
            ' A missing user log is started with a header.
            Initialize = True
        End If

        ' Opened in append mode, which creates the file if it is absent.
        sw = New System.IO.StreamWriter(LogFullPath, True)

        If Initialize = True Then
            ' Dates is padded with spaces to a 30-character column.
            sw.WriteLine(Dates & Space(30 - Dates.Length) & " Log initialize")
            If Not dtsMsg = String.Empty Then
                sw.WriteLine(Dates & Space(30 - Dates.Length) & " " & dtsMsg)
            End If
            sw.WriteLine(StrDup(100, "-"))
            sw.WriteLine("DATE" & Space(26) & " PROJECT-NAME" & Space(18) & " COMMAND")
            sw.WriteLine(StrDup(100, "-"))
        End If

        'Verifica la stringa inserita e compila il file
        If StringToMemo = String.Empty Then
            sw.WriteLine(String.Empty)
            ' Blank and separator lines skip the project-name formatting but still close the
            ' writer and reach the project-folder log.
            GoTo Jumphere

        ElseIf StringToMemo = StrDup(100, "-") Then
            sw.WriteLine(StrDup(100, "-"))
            GoTo Jumphere

        End If

        'Check if project name is empty
        If LogProject Is Nothing Then LogProject = "New empty project"

        'Check if the string LogProject is < 30
        SpaceToJump = 30 - LogProject.Length
        ' A project named "Roads" gives SpaceToJump 25 and is padded to 30 characters. A
        ' 35-character name is cut to 27 characters plus "..." so the column stays 30 wide.
        If SpaceToJump > 0 Then
            MemoText = Dates & Space(30 - Dates.Length) & " " & LogProject & Space(SpaceToJump) & " " & StringToMemo
        Else
            MemoText = Dates & Space(30 - Dates.Length) & " " & Left(LogProject, 27) & "... " & StringToMemo
        End If

        'Writing on history file
        sw.WriteLine(MemoText)

Jumphere:

        sw.Close()

        '-----------------------------------
        'History file created on current data folder (into data created by GeoVIS)
        'Used only for check & to inform the user during work

        If Not DichiarazioniGeoVIS.Settings.ProjectFolder = String.Empty Then

            'Check if current project data folder exist
            If Directory.Exists(DichiarazioniGeoVIS.Settings.ProjectFolder) Then

                ' The project-folder log uses its own header without a project column, since the
                ' folder already identifies the project.
                LogFullPath = DichiarazioniGeoVIS.Settings.ProjectFolder & "\History.txt"

                'Check if logfile exist
                If Not System.IO.File.Exists(LogFullPath) Then
                    Initialize = True
                End If

                sw = New System.IO.StreamWriter(LogFullPath, True)

                If Initialize = True Then
                    sw.WriteLine(Dates & Space(30 - Dates.Length) & " Log initialize")
                    If Not dtsMsg = String.Empty Then
                        sw.WriteLine(Dates & Space(30 - Dates.Length) & " " & dtsMsg)
                    End If
                    sw.WriteLine(StrDup(100, "-"))
                    sw.WriteLine("DATE" & Space(26) & " COMMAND")
                    sw.WriteLine(StrDup(100, "-"))
                End If

                'Verifica la stringa inserita e compila il file
                If StringToMemo = String.Empty Then
                    sw.WriteLine(String.Empty)

                ElseIf StringToMemo = StrDup(100, "-") Then
                    sw.WriteLine(StrDup(100, "-"))

                Else
                    sw.WriteLine(Dates & Space(30 - Dates.Length) & " " & StringToMemo)

                End If

                sw.Close()

            End If

        End If

        '*********************************

    End Sub

    ''' <summary>
    ''' Returns True when the first CountThemes query with the shown flags is positive, or when any
    ''' theme counted with all flags True has ItemType RDE. Otherwise the result stays False.
    ''' </summary>
    Public Function ThereIsSomeRDEtheme() As Boolean

        'Look in all layers if there are a RDE theme (pointer to RDE DBF)

        Dim Counter As Integer
        ThereIsSomeRDEtheme = False

        '(Non invisibili) LINEE POLIGONI DTM PUNTI TESTI IMG
        If DichiarazioniGeoVIS.Settings.GeneralThemes.CountThemes(False, False, True, False) > 0 Then
            ThereIsSomeRDEtheme = True
        End If

        ' Themes are indexed from 1, and the loop returns on the first RDE match. Without a match,
        ' the value set by the earlier check is kept.
        For Counter = 1 To DichiarazioniGeoVIS.Settings.GeneralThemes.CountThemes(True, True, True, True)
            If DichiarazioniGeoVIS.Settings.GeneralThemes.ItemType(Counter) = ThemeType.RDE Then Return True
        Next

    End Function

End Module
