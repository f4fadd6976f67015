' Runs the main window: it starts the program from the command line and stored settings, passes
' events from the embedded map editor control to the open dialogs and status fields, and sends
' clicks on the actions tree, toolbars and status bar to ExecuteFunction and related helpers.
' Nearly every map operation is a text command sent through ShArcMF.TNLexecute or a query answered
' by ShArcMF.TNLrequest, so the constructor must set ShArcMF before Load or any handler runs. Load
' fills the hidden-tool lists, writes back defaulted settings and calls ResetInterfaccia before it
' loads or creates a project, then sets menu states and hides the splash. Option Compare Text
' makes the = and Select Case string comparisons in this file case-insensitive, including the
' editor message names, Tag matches and the title text test.
Option Compare Text

Imports BralaRo.GeoVIS.Project
Imports BralaRo.GeoVIS.Servizio
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports QUARELIO


Public Class MainForm

    '**************************************** Globals

    Public TESTmaffei As String

    ''' <summary>
    ''' Editor control taken from ShArcMultiViewerMain in the constructor. It is declared WithEvents
    ''' so that ShArcMF_ExtentChange and ShArc_MessageChange are bound to it. Every TNLexecute
    ''' command and TNLrequest query in this form goes through this one reference.
    ''' </summary>
    Public WithEvents ShArcMF As AxTNXEDITORLib.AxTNxeditor

    '**************************************** Main procedures
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ShArcMF = ShArcMultiViewerMain.ShArc()
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim IndexArg As Integer
        Dim Accesso As Boolean = False
        Dim subcomando As String = String.Empty
        Dim AppoggioSTR As String
        Dim Interfaccia As InterfaceType

        ' Joins every command-line argument with single spaces, so a project path that the shell
        ' split at its spaces is rebuilt. For example, the arguments "-FRAinterface", "a" and
        ' "b.rptj" become "-FRAinterface a b.rptj".
        For IndexArg = 0 To My.Application.CommandLineArgs.Count - 1 Step 1
            If subcomando = String.Empty Then
                subcomando = My.Application.CommandLineArgs(IndexArg)
            Else
                subcomando = subcomando & " " & My.Application.CommandLineArgs(IndexArg)
            End If
        Next IndexArg

        '~~ Show Splash
        Call My.Forms.AppSplash.Show()
        Call My.Forms.AppSplash.Message(My.Resources.InfoStartInitApp)

        'cursor to "waitcursor"
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The split layout stays hidden while the interface is built and is shown again only after
        ' the splash is hidden.
        SplitContainer1.Visible = False
        SplitContainer1.SplitterDistance = 210
        ' Leaves 100 pixels for the second panel of SplitContainer2 whatever the window height.
        ' MainForm_ResizeEnd applies the same two values again.
        SplitContainer2.SplitterDistance = SplitContainer2.Height - 100

        FlagPRO = False

        '~~ Update Splash
        Call My.Forms.AppSplash.Message(My.Resources.InfoStartRetrieveInfo)
        ' The -FRAinterface switch selects the FRA interface and is then cut out of the argument
        ' text, so that only a possible project path is left. Without the switch the MadCat
        ' interface is used.
        If InStr(subcomando, "-FRAinterface", CompareMethod.Text) > 0 Then
            Interfaccia = InterfaceType.FRA
            subcomando = Replace(subcomando, "-FRAinterface", String.Empty)
            subcomando = Trim(subcomando)
        Else
            Interfaccia = InterfaceType.MadCat
        End If
        ' Tool keys are added with the same string as key and text. AppToolsHide is filled for
        ' both interfaces, and AppToolsFRAhide holds a longer list that includes most polygon
        ' editing, coding and Google tools. Both lists are complete before ResetInterfaccia is
        ' called with the chosen interface.
        AppToolsHide.Add("GOGLexportView", "GOGLexportView", Nothing, Nothing)
        AppToolsHide.Add("LCCSshowChanges", "LCCSshowChanges", Nothing, Nothing)
        AppToolsHide.Add("PROJdefaultColors", "PROJdefaultColors", Nothing, Nothing)
        AppToolsFRAhide.Add("MN_Menu_Applications", "MN_Menu_Applications", Nothing, Nothing)
        AppToolsFRAhide.Add("IACTcut", "IACTcut", Nothing, Nothing)
        AppToolsFRAhide.Add("IACTcopy", "IACTcopy", Nothing, Nothing)
        AppToolsFRAhide.Add("IACTpaste", "IACTpaste", Nothing, Nothing)
        AppToolsFRAhide.Add("IACTdelete", "IACTdelete", Nothing, Nothing)
        AppToolsFRAhide.Add("LCCSstyleCREATE", "LCCSstyleCREATE", Nothing, Nothing)
        AppToolsFRAhide.Add("LCCSstyleEDIT", "LCCSstyleEDIT", Nothing, Nothing)
        AppToolsFRAhide.Add("AT_MadCatRegionOfInterest", "AT_MadCatRegionOfInterest", Nothing, Nothing)
        AppToolsFRAhide.Add("MCMLpreviousCur", "MCMLpreviousCur", Nothing, Nothing)
        AppToolsFRAhide.Add("MCMLnextCur", "MCMLnextCur", Nothing, Nothing)
        AppToolsFRAhide.Add("POLSadd", "POLSadd", Nothing, Nothing)
        AppToolsFRAhide.Add("POLSwand", "POLSwand", Nothing, Nothing)
        AppToolsFRAhide.Add("POLSaddVertex", "POLSaddVertex", Nothing, Nothing)
        AppToolsFRAhide.Add("POLSdelVertex", "POLSdelVertex", Nothing, Nothing)
        AppToolsFRAhide.Add("POLSsplit", "POLSsplit", Nothing, Nothing)
        AppToolsFRAhide.Add("POLSmerge", "POLSmerge", Nothing, Nothing)
        AppToolsFRAhide.Add("POLSdel", "POLSdel", Nothing, Nothing)
        AppToolsFRAhide.Add("POLSdelAll", "POLSdelAll", Nothing, Nothing)
        AppToolsFRAhide.Add("POLSdelSmall", "POLSdelSmall", Nothing, Nothing)
        AppToolsFRAhide.Add("POLSdissolve", "POLSdissolve", Nothing, Nothing)
        AppToolsFRAhide.Add("POLStopologyFix", "POLStopologyFix", Nothing, Nothing)
        AppToolsFRAhide.Add("GENEemptyTable", "GENEemptyTable", Nothing, Nothing)
        AppToolsFRAhide.Add("POLScopyTo", "POLScopyTo", Nothing, Nothing)
        AppToolsFRAhide.Add("POLSmoveTo", "POLSmoveTo", Nothing, Nothing)
        AppToolsFRAhide.Add("AT_MadCatExtendedCodingTools", "AT_MadCatExtendedCodingTools", Nothing, Nothing)
        AppToolsFRAhide.Add("RTLScodeByTemplate", "RTLScodeByTemplate", Nothing, Nothing)
        AppToolsFRAhide.Add("RTLScodeBySubSample", "RTLScodeBySubSample", Nothing, Nothing)
        AppToolsFRAhide.Add("AT_MadCatDotGrid", "AT_MadCatDotGrid", Nothing, Nothing)
        AppToolsFRAhide.Add("PROJdefaultColors", "PROJdefaultColors", Nothing, Nothing)
        AppToolsFRAhide.Add("PROJdrawingAndEditingOptions", "PROJdrawingAndEditingOptions", Nothing, Nothing)
        AppToolsFRAhide.Add("MN_Menu_View_Google", "MN_Menu_View_Google", Nothing, Nothing)
        AppToolsFRAhide.Add("GOGLshow", "GOGLshow", Nothing, Nothing)
        AppToolsFRAhide.Add("GOGLmode", "GOGLmode", Nothing, Nothing)
        AppToolsFRAhide.Add("GOGLfind", "GOGLfind", Nothing, Nothing)
        AppToolsFRAhide.Add("GOGLalpha", "GOGLalpha", Nothing, Nothing)
        AppToolsFRAhide.Add("GOGLlight", "GOGLlight", Nothing, Nothing)
        AppToolsFRAhide.Add("GOGLheavy", "GOGLheavy", Nothing, Nothing)
        AppToolsFRAhide.Add("GOGLsegment", "GOGLsegment", Nothing, Nothing)
        AppToolsFRAhide.Add("GOGLexportView", "GOGLexportView", Nothing, Nothing)
        AppToolsFRAhide.Add("PROJcoordTraslate", "PROJcoordTraslate", Nothing, Nothing)
        AppToolsFRAhide.Add("PROJcoordRotate", "PROJcoordRotate", Nothing, Nothing)

        ' Each SaveSetting(LoadSetting(key, default)) pair writes back the stored value, or the
        ' default when nothing is stored. After the first run every one of these keys therefore
        ' exists in the settings store with an explicit value.
        SaveSetting("Interface", "BackColorR", LoadSetting("Interface", "BackColorR", "255"))
        SaveSetting("Interface", "BackColorG", LoadSetting("Interface", "BackColorG", "255"))
        SaveSetting("Interface", "BackColorB", LoadSetting("Interface", "BackColorB", "255"))
        ' Colour components are sent space-separated after the command name. With no stored values
        ' the command is "SET_BACK_COLOR 255 255 255".
        ShArcMF.TNLexecute("SET_BACK_COLOR " & LoadSetting("Interface", "BackColorR", "255") & " " & LoadSetting("Interface", "BackColorG", "255") & " " & LoadSetting("Interface", "BackColorB", "255"))
        SaveSetting("Interface", "WindowsAlpha", LoadSetting("Interface", "WindowsAlpha", "70"))
        SaveSetting("Interface", "SelectionColorR", LoadSetting("Interface", "SelectionColorR", "255"))
        SaveSetting("Interface", "SelectionColorG", LoadSetting("Interface", "SelectionColorG", "255"))
        SaveSetting("Interface", "SelectionColorB", LoadSetting("Interface", "SelectionColorB", "192"))
        ' With the defaults the editor receives "SELECTION_COLOR 255 255 192".
        ShArcMF.TNLexecute("SELECTION_COLOR " & LoadSetting("Interface", "SelectionColorR", "255") & " " & LoadSetting("Interface", "SelectionColorG", "255") & " " & LoadSetting("Interface", "SelectionColorB", "192"))
        SaveSetting("Interface", "SelectionFill", LoadSetting("Interface", "SelectionFill", "OUTLINED M"))
        ' The stored fill value is appended verbatim, so a stored value with several words, such
        ' as the default "OUTLINED M", reaches the editor as several command arguments.
        ShArcMF.TNLexecute("SELECTION_FILL " & LoadSetting("Interface", "SelectionFill", "OUTLINED M"))
        SaveSetting("Interface", "ShowCrossBars", LoadSetting("Interface", "ShowCrossBars", "Show"))
        SaveSetting("Interface", "ShowTooltipsAllWindows", LoadSetting("Interface", "ShowTooltipsAllWindows", "Show"))
        SaveSetting("Interface", "ShowTooltipsRaster", LoadSetting("Interface", "ShowTooltipsRaster", "Show"))
        SaveSetting("Interface", "ExtendedAttribute", LoadSetting("Interface", "ExtendedAttribute", "Show"))
        SaveSetting("Interface", "ShowToolbarClipboard", LoadSetting("Interface", "ShowToolbarClipboard", "Show"))
        SaveSetting("Interface", "ShowToolbarMeasure", LoadSetting("Interface", "ShowToolbarMeasure", "Show"))
        SaveSetting("Interface", "ShowToolbarTable", LoadSetting("Interface", "ShowToolbarTable", "Show"))

        SaveSetting("Interface", "ShowToolbarVelmelinSettings", LoadSetting("Interface", "ShowToolbarVelmelinSettings", "Show"))

        SaveSetting("Interface", "ShowToolbarMultipleWindows", LoadSetting("Interface", "ShowToolbarMultipleWindows", "Show"))
        SaveSetting("Interface", "ShowToolbarSymbologyType", LoadSetting("Interface", "ShowToolbarSymbologyType", "Show"))
        ' The value is read into the shared variable Dot2SegSingle, with 80 as the fallback, and
        ' then persisted. Dot2SegMixed follows the same pattern with 15.
        Dot2SegSingle = LoadSetting("Interface", "Dot2SegSingle", LoadSetting("Interface", "Dot2SegSingle", "80"))
        SaveSetting("Interface", "Dot2SegSingle", Dot2SegSingle)
        Dot2SegMixed = LoadSetting("Interface", "Dot2SegMixed", LoadSetting("Interface", "Dot2SegMixed", "15"))
        SaveSetting("Interface", "Dot2SegMixed", Dot2SegMixed)
        SaveSetting("Interface", "VelmelinShowWinTools", LoadSetting("Interface", "VelmelinShowWinTools", "Hide"))
        SaveSetting("Interface", "VelmelinAllowSymbEditing", LoadSetting("Interface", "VelmelinAllowSymbEditing", "No"))
        Call My.Forms.AppSplash.Message(My.Resources.InfoStartStart)
        ' Called only after both hidden-tool lists and all interface settings above exist, and
        ' before any project is opened.
        Call ResetInterfaccia(Interfaccia, True)

        ' Double quotes are removed after trimming. An argument of "a b.rptj" wrapped in quotes
        ' becomes a b.rptj, which can then be passed to File.Exists.
        AppoggioSTR = Replace(Trim(subcomando), Chr(34), "")
        If AppoggioSTR = "" Then
            'If the runtime arguments hasn't specified a project then try to open the latest project used, 
            'otherwise create a new project
            SetProjectModified(False)
            ' With no path on the command line, the most recently saved project path is offered.
            ' An empty or missing setting fails File.Exists, and the code goes on to create a new
            ' project.
            AppoggioSTR = LoadSetting("Interface", "LastProject0", "")
            If System.IO.File.Exists(AppoggioSTR) Then
                ' Any answer other than Yes clears the path, which sends execution to the
                ' new-project branch below.
                If MsgBox(My.Resources.InfoLoadLastProject & " ?" & vbCr & AppoggioSTR, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                    AppoggioSTR = ""
                End If
                SetProjectModified(False)
            End If
        End If

        ' A path given on the command line is also checked here. If that file does not exist, a
        ' new empty project is created instead of reporting an error.
        If Trim(AppoggioSTR) <> "" And System.IO.File.Exists(AppoggioSTR) Then
            '~~ Update Splash
            Call My.Forms.AppSplash.Message(My.Resources.InfoStartLoadProject)
            ' carico progetto in modalita non vuota da file rptj
            Accesso = LoadGeoVisProject(AppoggioSTR, False, False, True)
        Else
            'carico progetto in modalita vuota, senza path
            '~~ Update Splash
            Call My.Forms.AppSplash.Message(My.Resources.InfoStartNewProject)
            ' A new project starts with two menu entries checked, MULTIunique and
            ' MCMLfillSolidNormOutline. A loaded project keeps whatever LoadGeoVisProject sets.
            Call NewProject(False, "", True)
            ToolMenuCheck("MULTIunique", True)
            ToolMenuCheck("MCMLfillSolidNormOutline", True)
        End If

        ' allineo handle
        ShArcMF.TNLexecute("GOOGLE_SET_MAINWND " & CInt(Me.Handle))
        ' Activates the theme named in Settings.LayerMain directly, without asking the user, once
        ' a project exists.
        SetActiveTheme(ThemeActivationType.Direct, Settings.LayerMain, True, True, True, True, False)

        ' Stops any digitizing before the Google, selection and macro-stop entries are disabled.
        ' GOGLshow alone is then enabled or disabled from the result of Pro.IsInternetEnabled.
        ExecuteFunction("IACTdigitStop", "")
        ToolMenuEnable("MACROstop", False)
        ToolMenuEnable("MCMLresetSel", False)
        ToolMenuEnable("MCMLshowSel", False)
        ToolMenuEnable("GOGLfind", False)
        ToolMenuEnable("GOGLmode", False)
        ToolMenuEnable("GOGLalpha", False)
        ToolMenuEnable("GOGLlight", False)
        ToolMenuEnable("GOGLheavy", False)

        If Pro.IsInternetEnabled("") Then
            ToolMenuEnable("GOGLshow", True)
        Else
            ToolMenuEnable("GOGLshow", False)
        End If

        ' CurEnableTools(False) and the SetProjectModified(False) that follows run after project
        ' setup. The modified state is cleared last, so the steps above do not leave the project
        ' marked as changed for the closing check.
        CurEnableTools(False)

        SetProjectModified(False)

        '~~ Update Splash
        Call My.Forms.AppSplash.Message(String.Empty)
        '~~ Destroy Splash
        Call My.Forms.AppSplash.Hide()

        ' rendo ora visibile MDI
        SplitContainer1.Visible = True

        ' evita visualizzazione iniziale
        ActionTitleMouseLeave(Me, Nothing)

        ' messaggio di errore
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ' Accesso becomes True only when LoadGeoVisProject returns True. Opening a new project, or
        ' a load that fails, gives a beep instead of the loaded message.
        If Accesso Then
            MsgBox(My.Resources.InfoProjectLoaded)
        Else
            AudioUtilities.Beep()
        End If

        ' RefreshInfo runs after the splash is hidden, followed by an upgrade check and three
        ' history entries.
        RefreshInfo()

        ' esegue prima lettura controllo se ci sono aggiornamenti
        Pro.CheckForUpgrade(False)

        'inizializzazione file history
        HistoryMemo(String.Empty, False)
        ' A row of 100 dashes separates this session from earlier entries in the history file.
        HistoryMemo(StrDup(100, "-"), False)
        HistoryMemo("MadCat started", False)

    End Sub

    Private Sub MainForm_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    Private Sub MainForm_ResizeBegin(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        ' Layout of both split containers is suspended for the whole user drag. MainForm_ResizeEnd
        ' re-applies the splitter distances and resumes layout.
        SplitContainer1.SuspendLayout()
        SplitContainer2.SuspendLayout()
    End Sub

    Private Sub MainForm_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            ' Setting SplitterDistance can throw when the value does not fit the current size, for
            ' example when Height - 100 is negative in a very short window. The empty Catch keeps
            ' the old distances, and ResumeLayout still runs afterwards.
            SplitContainer1.SplitterDistance = 210
            SplitContainer2.SplitterDistance = SplitContainer2.Height - 100
        Catch ex As Exception

        End Try
        SplitContainer1.ResumeLayout()
        SplitContainer2.ResumeLayout()
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim ProjectPath As String

        ' The editor reports "1" for a modified project. CloseProject returning False cancels the
        ' close and leaves the form open. Any other answer skips the prompt entirely.
        If ShArcMF.TNLrequest("PROJECT_MODIFIED") = "1" Then
            If Not CloseProject() Then
                e.Cancel = True
                Exit Sub
            End If
            SetProjectModified(False)
        End If

        ' An opacity below 1 puts the splash into layered-window mode before it is shown again as
        ' a closing message.
        My.Forms.AppSplash.Opacity = 0.99
        '~~ Show Splash
        Call My.Forms.AppSplash.Show()

        Call My.Forms.AppSplash.Message(My.Resources.InfoStopUnloading)
        ' Pauses for one second so the unloading message stays visible before shutdown continues.
        System.Threading.Thread.Sleep(1000)
        ProjectPath = Settings.ProjectPath

        ' The current project path is stored only if the file exists, so an unsaved new project
        ' does not replace the path that Load offers at the next start.
        If System.IO.File.Exists(ProjectPath) Then SaveSettingLoadedProject(ProjectPath)

        ' delete temporary directory
        Try
            ' The temporary directory is deleted recursively and any error is ignored. The End
            ' statement that follows ends the process at once, so MainForm_FormClosed and any
            ' later closing work never run.
            If System.IO.Directory.Exists(Settings.DirTemp) Then System.IO.Directory.Delete(Settings.DirTemp, True)
        Catch ex As Exception

        End Try

        End

    End Sub

    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Exit Sub
    End Sub

    Private Sub ShArcMF_ExtentChange(ByVal sender As Object, ByVal e As AxTNXEDITORLib._DTNxeditorEvents_ExtentChangeEvent) Handles ShArcMF.ExtentChange
        Dim ScaleMercator As Double
        Dim ScaleReal As Double

        ' The editor's current scale is parsed as a Double, with -1 when the reply cannot be
        ' parsed.
        ScaleMercator = Utilities.ToDouble(ShArcMF.TNLrequest("ZOOM_CURRSCALE"), -1)

        If ShArcMF.TNLrequest("GOOGLE_INTERFACE_ISOPEN") = "1" Then
            ' While the Google interface is open, the scale is in Mercator units and is converted
            ' at the Y centre of the active view. The "(*)" suffix marks a converted value.
            ScaleReal = CoordUtilities.RealDistance_FromMercator(ScaleMercator, ShArcMultiViewerMain.ActiveView.Extents.CenterY)
            ScaleShow.Text = "1:" & Int(ScaleReal + 0.5) & " (*)"
        Else
            ' Int(x + 0.5) rounds to the nearest whole number for positive scales: 2499.4 shows as
            ' 1:2499 and 2499.5 as 1:2500.
            ScaleShow.Text = "1:" & Int(ScaleMercator + 0.5)
        End If
        'redraw if template sample is visible

        If My.Forms.velmelinSetCoverByTemplate.Visible = True Then
            ' The template sample is redrawn while its form is open, so it follows the new view.
            My.Forms.velmelinSetCoverByTemplate.DrawSample()
        End If
        ' The extent string is passed on as the editor returned it.
        BralaRo.GeoVIS.Servizio.ZoomSaveExtents(ShArcMF.TNLrequest("ZOOM_CURREXTREME"))

    End Sub

    Private Sub ShArc_MessageChange(ByVal sender As Object, ByVal e As AxTNXEDITORLib._DTNxeditorEvents_MessageChangeEvent) Handles ShArcMF.MessageChange
        Dim arriving As String
        Dim comando As String
        Dim subcomando As String
        Dim extracomando As String
        Dim SharcState As ShArcStateEnum
        Dim Appoggio As String
        Dim ItemXYfinestra As Integer
        Dim ItemXYschermo As Integer
        Dim PolID As Long
        Dim PolCODE As String
        Dim PolMods As String

        Dim PolID2 As Long
        Dim PolCODE2 As String
        Dim PolMods2 As String

        arriving = e.strMessage
        Dim Tokens() As String
        ' Messages are split on single spaces into a command name, an optional second token and an
        ' optional third token. Text after the third token is not read. Because of this split, a
        ' multi-field third token can pass its vbLf-separated fields here only if those fields
        ' contain no spaces.
        Tokens = Split(arriving, " ")
        comando = Tokens(0)
        subcomando = String.Empty
        extracomando = String.Empty

        If UBound(Tokens) >= 1 Then
            subcomando = Tokens(1)
        End If

        If UBound(Tokens) >= 2 Then
            extracomando = Tokens(2)
        End If

        ' Subcommand "26" makes the editor redraw while either density slicing or cover-by-sample
        ' is open. For density slicing, the selected features are reset first.
        If My.Forms.madDensitySlicing.Visible Then
            If subcomando = "26" Then
                My.Forms.madDensitySlicing.ResetSelectedFeatures(False)
                ShArcMF.TNLexecute("APPLICATION_REDRAW")
            End If
        End If

        If My.Forms.velmelinSetCoverBySample.Visible Then
            If subcomando = "26" Then
                ShArcMF.TNLexecute("APPLICATION_REDRAW")
            End If
        End If

        ' Val gives 0 for a non-numeric second token, so only numeric codes reach the legend
        ' routing. The code is then compared with the numeric value of tnFeatureInfo.
        If My.Forms.velmelinLegend.Visible And Val(subcomando) > 0 Then     '--> new click event code generated by LegendManager. 
            ' The legend click is routed by the current interact state. None, FeatureInfo and
            ' Identify identify the polygon. customVelmelinCoding selects and codes it.
            ' customCoverBySample opens the modify dialog only while the template form is visible.
            ' customVelmelinEditMods highlights the class and opens the dialog in edit mode.
            If subcomando = ShArcStateEnum.tnFeatureInfo Then
                ' The interact state is read at the moment of the click, so the same legend
                ' message has different effects in different modes.
                SharcState = MainInterface.GetCurrentInteractState
                If SharcState = ShArcStateEnum.tnNone Or SharcState = ShArcStateEnum.tnFeatureInfo Or SharcState = ShArcStateEnum.tnIdentify Then
                    'Identify Polygon from legend click on symbol.
                    Appoggio = Split(extracomando, vbLf)(0)
                    ' The third token holds vbLf-separated fields. Field 0 must be "1", and fields
                    ' 2 and 3 give the X and Y that are passed on. For example, "1", "a", "120"
                    ' and "45" joined by vbLf give X = 120 and Y = 45. Field 1 is not read.
                    If Appoggio = "1" Then
                        ItemXYfinestra = Utilities.ToLong(Split(extracomando, vbLf)(2))
                        ItemXYschermo = Utilities.ToLong(Split(extracomando, vbLf)(3))
                        BralaRo.VELMELIN.Coding.IdentifyPolygon(ItemXYfinestra, ItemXYschermo)
                    End If
                ElseIf SharcState = ShArcStateEnum.customVelmelinCoding Then
                    Appoggio = Split(extracomando, vbLf)(0)
                    If Appoggio = "1" Then
                        ItemXYfinestra = Utilities.ToLong(Split(extracomando, vbLf)(2))
                        ItemXYschermo = Utilities.ToLong(Split(extracomando, vbLf)(3))
                        ' SelectPolygonsByXY leaves its outputs unchanged when nothing is
                        ' selected. The code and modifiers are cleared first so they cannot carry
                        ' values from an earlier click, while PolID keeps its previous value.
                        PolCODE = String.Empty
                        PolMods = String.Empty
                        'macro polygon assigments
                        SelectPolygonsByXY(ItemXYfinestra, ItemXYschermo, PolID, PolCODE, PolMods)

                        'macro code selected polygon
                        Call BralaRo.VELMELIN.Coding.CodePolygonsSelected(True, False)
                    End If
                ElseIf SharcState = ShArcStateEnum.customCoverBySample Then
                    If My.Forms.velmelinSetCoverByTemplate.Visible Then
                        Appoggio = Split(extracomando, vbLf)(0)
                        If Appoggio = "1" Then
                            ItemXYfinestra = Utilities.ToLong(Split(extracomando, vbLf)(2))
                            ItemXYschermo = Utilities.ToLong(Split(extracomando, vbLf)(3))
                            ' The second set of variables keeps this branch separate from PolID,
                            ' PolCODE and PolMods. FillObjectsList is called with False here and
                            ' with True in the edit-mods branch below.
                            PolCODE2 = String.Empty
                            PolMods2 = String.Empty
                            SelectPolygonsByXY(ItemXYfinestra, ItemXYschermo, PolID2, PolCODE2, PolMods2)
                            ' The dialog opens only when FillObjectsList returns True. When it
                            ' returns False, the click has no visible effect.
                            If My.Forms.velmelinModifyClass.FillObjectsList(PolID2, PolCODE2, PolMods2, False) = True Then
                                My.Forms.velmelinModifyClass.ShowDialog(Me)
                            End If
                        End If
                    End If
                ElseIf SharcState = ShArcStateEnum.customVelmelinEditMods Then
                    Appoggio = Split(extracomando, vbLf)(0)
                    If Appoggio = "1" Then
                        ItemXYfinestra = Utilities.ToLong(Split(extracomando, vbLf)(2))
                        ItemXYschermo = Utilities.ToLong(Split(extracomando, vbLf)(3))
                        PolCODE = String.Empty
                        PolMods = String.Empty
                        SelectPolygonsByXY(ItemXYfinestra, ItemXYschermo, PolID, PolCODE, PolMods)
                        ' The legend highlights the class of the clicked polygon before the modify
                        ' dialog is filled with the same values.
                        My.Forms.velmelinLegend.HighlightCurrentClass(PolCODE, PolMods)
                        If My.Forms.velmelinModifyClass.FillObjectsList(PolID, PolCODE, PolMods, True) = True Then
                            My.Forms.velmelinModifyClass.ShowDialog(Me)
                        End If
                    End If
                End If
            End If
        End If

        ' Select Case matches these names case-insensitively under Option Compare Text. A command
        ' that matches no Case is ignored.
        Select Case comando

            Case "EVENT_LEGEND_CHANGED"
                'FlagSymbologyEdited: TRUE se progetto non vuoto ed se in modalita ionline legend changed
                'FALSE in tutti gli altri casi.
                FlagSymbologyEdited = True

            Case "EVENT_LCCSLEGEND_CHANGED"
                FlagSymbologyEdited = True

            ' The second token is read as the polygon ID and is checked only while the
            ' cover-by-sample form is open.
            Case "EVENT_COVERBYSAMPLE_SELPOLYGON"
                If My.Forms.velmelinSetCoverBySample.Visible = True Then
                    My.Forms.velmelinSetCoverBySample.CheckIfPolygonCoded(Utilities.ToLong(Tokens(1)))
                End If

            Case "EVENT_COVERBYSAMPLE_CHANGE"
                If My.Forms.velmelinSetCoverBySample.Visible = True Then
                    ' The third and fourth tokens are passed as Single values, with -1 for any
                    ' value that cannot be parsed.
                    My.Forms.velmelinSetCoverBySample.UpdateInfo(Utilities.ToSingle(Tokens(2), -1), Utilities.ToSingle(Tokens(3), -1))
                End If

            Case "EVENT_COVERBYSAMPLE_END"
                If My.Forms.velmelinSetCoverBySample.Visible = True Then
                    ' The polygon ID and class come from values already held by velmelinModifyClass,
                    ' not from this message. The polygon is reselected by TNSHARCUNIQUEID before
                    ' the dialog is filled.
                    ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & BralaRo.GeoVIS.Theme.CurTheme & "| POLYGON TNSHARCUNIQUEID = " & My.Forms.velmelinModifyClass.PolID.ToString)

                    ' After the reselection, the dialog is filled from the same stored PolID,
                    ' PolCODE and PolMODS, in non-edit mode.
                    If My.Forms.velmelinModifyClass.FillObjectsList(My.Forms.velmelinModifyClass.PolID, My.Forms.velmelinModifyClass.PolCODE, My.Forms.velmelinModifyClass.PolMODS, False) = True Then
                        My.Forms.velmelinModifyClass.ShowDialog(Me)
                    End If
                End If

            ' The Google group arrives as the token "GOOGLE:", and the real command is in the
            ' second token with its value in the third.
            Case "GOOGLE:"
                'arriva gruppo GOOGLE_
                'bisogna analizzare il proseguo
                Select Case subcomando
                    Case "SET_MAP_ALPHA"
                        SharcState = MainInterface.GetCurrentInteractState
                        ' The new map alpha goes to GoogleAlphaDef while the Google interact state
                        ' is active, and to GoogleAlphaTransp in every other state.
                        If SharcState = ShArcStateEnum.appGoogle Then
                            'Alpha map google copiata in alpha define MadCat
                            GoogleAlphaDef = CInt(extracomando)
                        Else
                            'Alpha map google copiata in alpha trasparenza raster Madcat
                            GoogleAlphaTransp = CInt(extracomando)
                        End If
                End Select

        End Select

    End Sub

    Private Sub ShArcMultiViewerMain_CoordinatesChanged(ByVal X As Double, ByVal Y As Double) Handles ShArcMultiViewerMain.CoordinatesChanged
        ' Coordinates are shown as raw Doubles in the viewer's units, with no Mercator conversion.
        CoordinateShow.Text = X & " , " & Y
    End Sub

    Private Sub ShArcMultiViewerMain_ExtentsChanged(ByVal Xmin As Double, ByVal Ymin As Double, ByVal Xmax As Double, ByVal Ymax As Double, ByVal Scale As Double) Handles ShArcMultiViewerMain.ExtentsChanged
    End Sub

    Private Sub ShArcMultiViewerMain_MeasuredLine(ByVal Distance As Double, ByVal Xcen As Double, ByVal Ycen As Double) Handles ShArcMultiViewerMain.MeasuredLine
        '' if google, take in account mercator factor
        Dim RealDist As Double

        ' While Google is open, the measured length is in Mercator units. It is converted at the
        ' segment's centre Y, and the scale factor used is shown beside it.
        If ShArcMF.TNLrequest("GOOGLE_INTERFACE_ISOPEN") = "1" Then
            RealDist = CoordUtilities.RealDistance_FromMercator(Distance, Ycen)
            ' Distances are formatted as "#,##0.000", with a thousands separator and three
            ' decimals. The factor is shown with six decimals.
            MsgBox(My.Resources.InfoMeasuredDistance & " = " & vbTab & vbTab & Format(RealDist, "#,##0.000") & vbCr & vbCr & My.Resources.InfoMeasureMercatorFactor & " = " & vbTab & Format(CoordUtilities.MercatorFactor(Ycen), "#0.000000"), MsgBoxStyle.Information, My.Resources.InfoMeasuredDistance)
        Else
            MsgBox(My.Resources.InfoMeasuredDistance & " = " & Format(Distance, "#,##0.000"), MsgBoxStyle.Information, My.Resources.InfoMeasuredDistance)
        End If


    End Sub

    Private Sub ShArcMultiViewerMain_MeasuredPolygon(ByVal Area As Double) Handles ShArcMultiViewerMain.MeasuredPolygon
        '' to see rite value; the coordinates scale must be checked
        Dim XYrect As String
        Dim Appoggio() As Object
        Dim Yc As Double
        Dim RealArea As Double
        ' This event gives no centre point, so in Google mode the centre Y is taken from the
        ' current view extent instead.
        If ShArcMF.TNLrequest("GOOGLE_INTERFACE_ISOPEN") = "1" Then
            '' if google, take in account mercator factor
            ' recupera le coordinate della window
            XYrect = Trim(ShArcMF.TNLrequest("ZOOM_CURREXTREME"))
            ' Runs of spaces are replaced from longest to shortest so the extent splits into
            ' separate numbers. For example, a run of six spaces becomes two after the five-space
            ' pass and one after the two-space pass.
            XYrect = Replace(XYrect, "       ", " ")
            XYrect = Replace(XYrect, "     ", " ")
            XYrect = Replace(XYrect, "    ", " ")
            XYrect = Replace(XYrect, "   ", " ")
            XYrect = Replace(XYrect, "  ", " ")
            Appoggio = Split(XYrect, " ")
            ' Exactly four values are expected. Elements 1 and 3, the second and fourth numbers,
            ' are averaged to give the centre Y. For example, "0 100 50 300" gives Yc = 200.
            If Appoggio.Length = 4 Then
                Yc = (Utilities.ToDouble(Appoggio(1)) + Utilities.ToDouble(Appoggio(3))) / 2
                RealArea = CoordUtilities.RealArea_FromMercator(Area, Yc)
                MsgBox(My.Resources.InfoMeasuredArea & " = " & vbTab & vbTab & vbTab & Format(RealArea, "#,##0.000") & vbCr & vbCr & My.Resources.InfoMeasureMercatorFactor & " = " & vbTab & Format(CoordUtilities.MercatorFactor(Yc), "0.000000"), MsgBoxStyle.Information, My.Resources.InfoMeasuredPolygon)
            Else
                ' If the extent does not split into four values, the unconverted Mercator area is
                ' shown, and "(***)" marks that it was not corrected.
                MsgBox(My.Resources.InfoMeasuredArea & " = " & vbTab & vbTab & Format(Area, "#,##0.000") & " (***)", MsgBoxStyle.Information, My.Resources.InfoMeasuredPolygon)
            End If
        Else
            MsgBox(My.Resources.InfoMeasuredArea & " = " & vbTab & vbTab & Format(Area, "#,##0.000"), MsgBoxStyle.Information, My.Resources.InfoMeasuredPolygon)
        End If

    End Sub

    Private Sub ShArcMultiViewerMain_MeasuredRect(ByVal Area As Double, ByVal Perimeter As Double, ByVal Xcen As Double, ByVal Ycen As Double) Handles ShArcMultiViewerMain.MeasuredRect
        Dim RealArea As Double
        Dim RealPerimeter As Double
        Dim ist As String()

        If ShArcMF.TNLrequest("GOOGLE_INTERFACE_ISOPEN") = "1" Then
            '' if google, take in account mercator factor
            RealArea = CoordUtilities.RealArea_FromMercator(Area, Ycen)
            ' The rectangle gives its own centre, so area and perimeter are both converted at
            ' Ycen.
            RealPerimeter = CoordUtilities.RealDistance_FromMercator(Perimeter, Ycen)
            MsgBox(My.Resources.InfoMeasuredArea & " = " & vbTab & vbTab & vbTab & Format(RealArea, "#,##0.000") & vbCr & _
                   My.Resources.InfoMeasuredPerimeter & " = " & vbTab & vbTab & Format(RealPerimeter, "#,##0.000") & vbCr & vbCr & _
                   My.Resources.InfoMeasureMercatorFactor & " = " & vbTab & Format(CoordUtilities.MercatorFactor(Ycen), "0.000000"), MsgBoxStyle.Information, My.Resources.InfoMeasuredRectangle)
        Else
            '' if not google, directly measured values
            ist = New String() {My.Resources.InfoMeasuredArea & " = " & vbTab & vbTab & Format(Area, "#,##0.000"), My.Resources.InfoMeasuredPerimeter & " = " & vbTab & Format(Perimeter, "#,##0.000")}
            ' Without Google, the two lines are joined with vbCr and show the values exactly as
            ' measured.
            MsgBox(Join(ist, vbCr), MsgBoxStyle.Information, My.Resources.InfoMeasuredRectangle)
        End If
    End Sub

    Private Sub OpenHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenHelp.Click
        'Open HTML FORM
        My.Forms.genShowHtml.Close()
        My.Forms.genShowHtml.ShowDialog(Me)
    End Sub

    Private Sub ActionTreeTitleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ActionTitle0.Click, ActionTitle1.Click, ActionTitle2.Click, ActionTitle3.Click, ActionTitle4.Click, _
        ActionTitle5.Click, ActionTitle6.Click, ActionTitle7.Click, ActionTitle8.Click, ActionTitle9.Click, _
        ActionTitle10.Click, ActionTitle11.Click, ActionTitle12.Click, ActionTitle13.Click, ActionTitle14.Click, ActionTitle15.Click

        ' The first title does not use ActionTreeReset. It toggles row 1 of TableActionsTree
        ' between height 0 (hidden) and 10, and refreshes the information first when it opens the
        ' row.
        If sender.Name = "ActionTitle0" Then
            If TableActionsTree.RowStyles(1).Height < 1 Then
                RefreshInfo()
                TableActionsTree.RowStyles(1).Height = 10
            Else
                TableActionsTree.RowStyles(1).Height = 0
            End If
        Else
            'check for active theme if draving by polygons are selected
            If sender.Text = "Drawing by polygons current layer" Then
                ' For the drawing-by-polygons title, the tree changes only if the user confirms an
                ' active theme. Cancelling leaves the current section open.
                If SetActiveTheme(ThemeActivationType.AskUser, "", True, True, True, True, True) = True Then
                    ActionTreeReset(sender, e)
                End If
            Else
                ActionTreeReset(sender, e)
            End If
        End If

    End Sub

    Private Sub ActionTreeTitleMouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ActionTitle0.MouseEnter, ActionTitle1.MouseEnter, ActionTitle2.MouseEnter, ActionTitle3.MouseEnter, ActionTitle4.MouseEnter, _
        ActionTitle5.MouseEnter, ActionTitle6.MouseEnter, ActionTitle7.MouseEnter, ActionTitle8.MouseEnter, ActionTitle9.MouseEnter, _
        ActionTitle10.MouseEnter, ActionTitle11.MouseEnter, ActionTitle12.MouseEnter, ActionTitle13.MouseEnter, ActionTitle14.MouseEnter, ActionTitle15.MouseEnter

        ' The hovered title turns light sky blue. MainForm_Load also calls ActionTitleMouseLeave
        ' directly, and Leave restores every section colour at once.
        sender.BackColor = Color.LightSkyBlue

    End Sub
    '
    Public Sub ActionTitleMouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ActionTitle0.MouseLeave, ActionTitle1.MouseLeave, ActionTitle2.MouseLeave, ActionTitle3.MouseLeave, ActionTitle4.MouseLeave, _
        ActionTitle5.MouseLeave, ActionTitle6.MouseLeave, ActionTitle7.MouseLeave, ActionTitle8.MouseLeave, ActionTitle9.MouseLeave, _
        ActionTitle10.MouseLeave, ActionTitle11.MouseLeave, ActionTitle12.MouseLeave, ActionTitle13.MouseLeave, ActionTitle14.MouseLeave, ActionTitle15.MouseLeave

        ' Each call recolours all titles, not just the one the mouse left. It matches each title's
        ' Tag against a section name, so several titles sharing a Tag all take that section's
        ' colour.
        ActionTitle0.BackColor = Color.LightGray

        'uniformo le sezioni
        ActionTitleColorize("ProjManag", Color.LightGray)
        ActionTitleColorize("MadCatLoadRasterData", Color.DarkGray)
        ActionTitleColorize("MadCatLoadRasterDataHorizontal", Color.DarkGray)
        ActionTitleColorize("MadCatLoadRasterDataVertical", Color.DarkGray)
        ActionTitleColorize("MadCatLoadRasterDataFour", Color.DarkGray)
        ActionTitleColorize("MadCatRegionOfInterest", Color.LightGray)
        ActionTitleColorize("MadCatSegmentation", Color.Gold)
        ActionTitleColorize("MadCatSamplesManagement", Color.Gold)
        ActionTitleColorize("MadCatExtraLayerManagement", Color.Gold)
        ActionTitleColorize("MadCatReferenceLayerManagement", Color.Orange)
        ActionTitleColorize("DrawingByPolygons", Color.YellowGreen)
        ActionTitleColorize("MadCatPolygonsClassification", Color.LightGreen)
        ActionTitleColorize("MadCatChangeDetection", Color.LightGreen)
        ActionTitleColorize("MadCatExtendedCodingTools", Color.LightGreen)
        ActionTitleColorize("MadCatExportingData", Color.LightGray)


    End Sub
    '
    Public Sub ActionTitleColorize(ByVal ToolbarName As String, ByVal aColor As Drawing.Color)
        ' The Tag is compared as text and case-insensitively. A title whose Tag matches no call in
        ' ActionTitleMouseLeave keeps its current colour.
        If ActionTitle1.Tag = ToolbarName Then ActionTitle1.BackColor = aColor
        If ActionTitle2.Tag = ToolbarName Then ActionTitle2.BackColor = aColor
        If ActionTitle3.Tag = ToolbarName Then ActionTitle3.BackColor = aColor
        If ActionTitle4.Tag = ToolbarName Then ActionTitle4.BackColor = aColor
        If ActionTitle5.Tag = ToolbarName Then ActionTitle5.BackColor = aColor
        If ActionTitle6.Tag = ToolbarName Then ActionTitle6.BackColor = aColor
        If ActionTitle7.Tag = ToolbarName Then ActionTitle7.BackColor = aColor
        If ActionTitle8.Tag = ToolbarName Then ActionTitle8.BackColor = aColor
        If ActionTitle9.Tag = ToolbarName Then ActionTitle9.BackColor = aColor
        If ActionTitle10.Tag = ToolbarName Then ActionTitle10.BackColor = aColor
        If ActionTitle11.Tag = ToolbarName Then ActionTitle11.BackColor = aColor
        If ActionTitle12.Tag = ToolbarName Then ActionTitle12.BackColor = aColor
        If ActionTitle13.Tag = ToolbarName Then ActionTitle13.BackColor = aColor
        If ActionTitle14.Tag = ToolbarName Then ActionTitle14.BackColor = aColor
        If ActionTitle15.Tag = ToolbarName Then ActionTitle15.BackColor = aColor
    End Sub

    Private Sub ActionTreeListClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ActionList15.Click, ActionList14.Click, ActionList13.Click, ActionList12.Click, ActionList11.Click, ActionList10.Click, ActionList9.Click, ActionList8.Click, ActionList7.Click, _
        ActionList6.Click, ActionList5.Click, ActionList4.Click, ActionList3.Click, ActionList2.Click, ActionList1.Click


        ' A click that lands outside any item leaves FocusedItem empty, and the handler does
        ' nothing.
        If IsNothing(sender.focuseditem) Then Exit Sub
        Dim buttonclicked As String

        ' The item's Name is the function key. The help page for that item is shown before the
        ' function runs, so the help panel updates even if the function then fails.
        buttonclicked = sender.FocusedItem.Name

        ShowHelp(WebBrowserActions, "", buttonclicked, sender.FocusedItem.Text, "")
        ExecuteFunction(buttonclicked, "Actions tree: " & UCase(sender.FocusedItem.Text))

    End Sub

    Public Sub ActionMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActionMenuGroup.Click, ActionMenuList.Click, ActionMenuIcon.Click, ActionMenuHelp.Click

        Dim ListViewGroup As Boolean
        Dim ListItemView As System.Windows.Forms.View

        ' The three view choices are mutually exclusive check items. Group gives SmallIcon with
        ' groups, List gives List without groups, and Icon gives LargeIcon with groups.
        Select Case sender.Name
            Case "ActionMenuGroup"
                ListItemView = View.SmallIcon
                ListViewGroup = True
                ActionMenuGroup.Checked = True
                ActionMenuList.Checked = False
                ActionMenuIcon.Checked = False
            Case "ActionMenuList"
                ListItemView = View.List
                ListViewGroup = False
                ActionMenuGroup.Checked = False
                ActionMenuList.Checked = True
                ActionMenuIcon.Checked = False
            Case "ActionMenuIcon"
                ListItemView = View.LargeIcon
                ListViewGroup = True
                ActionMenuGroup.Checked = False
                ActionMenuList.Checked = False
                ActionMenuIcon.Checked = True
            Case "ActionMenuHelp"
                ' Help is a separate toggle. Its check state controls whether the help panel is
                ' collapsed, and "Show" or "Hide" is saved for later sessions.
                sender.Checked = Not sender.Checked
                SplitContainer2.Panel2Collapsed = Not sender.Checked
                If sender.Checked Then
                    SaveSetting("Interface", "ActionMenuHelp", "Show")
                Else
                    SaveSetting("Interface", "ActionMenuHelp", "Hide")
                End If
                ' Returning here leaves the view of every action list unchanged when only help is
                ' toggled.
                Exit Sub
        End Select

        ' Lists with no items keep their previous view settings. Each of the 15 lists is checked
        ' on its own.
        If ActionList1.Items.Count > 0 Then
            ActionList1.View = ListItemView
            ActionList1.ShowGroups = ListViewGroup
        End If

        If ActionList2.Items.Count > 0 Then
            ActionList2.View = ListItemView
            ActionList2.ShowGroups = ListViewGroup
        End If

        If ActionList3.Items.Count > 0 Then
            ActionList3.View = ListItemView
            ActionList3.ShowGroups = ListViewGroup
        End If

        If ActionList4.Items.Count > 0 Then
            ActionList4.View = ListItemView
            ActionList4.ShowGroups = ListViewGroup
        End If

        If ActionList5.Items.Count > 0 Then
            ActionList5.View = ListItemView
            ActionList5.ShowGroups = ListViewGroup
        End If

        If ActionList6.Items.Count > 0 Then
            ActionList6.View = ListItemView
            ActionList6.ShowGroups = ListViewGroup
        End If

        If ActionList7.Items.Count > 0 Then
            ActionList7.View = ListItemView
            ActionList7.ShowGroups = ListViewGroup
        End If

        If ActionList8.Items.Count > 0 Then
            ActionList8.View = ListItemView
            ActionList8.ShowGroups = ListViewGroup
        End If

        If ActionList9.Items.Count > 0 Then
            ActionList9.View = ListItemView
            ActionList9.ShowGroups = ListViewGroup
        End If

        If ActionList10.Items.Count > 0 Then
            ActionList10.View = ListItemView
            ActionList10.ShowGroups = ListViewGroup
        End If

        If ActionList11.Items.Count > 0 Then
            ActionList11.View = ListItemView
            ActionList11.ShowGroups = ListViewGroup
        End If

        If ActionList12.Items.Count > 0 Then
            ActionList12.View = ListItemView
            ActionList12.ShowGroups = ListViewGroup
        End If

        If ActionList13.Items.Count > 0 Then
            ActionList13.View = ListItemView
            ActionList13.ShowGroups = ListViewGroup
        End If

        If ActionList14.Items.Count > 0 Then
            ActionList14.View = ListItemView
            ActionList14.ShowGroups = ListViewGroup
        End If

        If ActionList15.Items.Count > 0 Then
            ActionList15.View = ListItemView
            ActionList15.ShowGroups = ListViewGroup
        End If

    End Sub

    Private Sub comboThemes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboThemes.SelectedIndexChanged
        ' Every selection change in the combo activates the chosen theme, using the ByCombo
        ' activation type.
        SetActiveTheme(ThemeActivationType.ByCombo, "", True, True, True, True, True)
    End Sub

    Public Sub StatusMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusMessage.Click
        ' The status label's Tag holds a function key. An empty Tag means the message has no
        ' action to run.
        If sender.tag = "" Then Exit Sub
        ExecuteFunction(sender.Tag, "")
    End Sub

    Private Sub ToolStripMain_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMain.MouseEnter
        ToolStripMain.Focus()
    End Sub

    Private Sub MainStatusStrip_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainStatusStrip.MouseEnter
        MainStatusStrip.Focus()
    End Sub

    Private Sub CURfirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CURfirst.Click
        ' The CUR navigation buttons pass fixed keys to ExecuteFunction and hold no state of their
        ' own.
        ExecuteFunction("MCMLfirstCur", "")
    End Sub

    Private Sub CURprevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CURprevious.Click
        ExecuteFunction("MCMLpreviousCur", "")
    End Sub

    Private Sub CURnext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CURnext.Click
        ExecuteFunction("MCMLnextCur", "")
    End Sub

    Private Sub CURlast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CURlast.Click
        ExecuteFunction("MCMLlastCur", "")
    End Sub

    Private Sub CURdelitem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CURdelitem.Click
        ExecuteFunction("MCMLdelitemCur", "")
    End Sub

    Private Sub CURprogress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CURprogress.Click
        Dim Appoggio As String

        ' The prompt shows the valid range, from 1 to the number of entries in CURlist, and offers
        ' the current CURid as the default.
        Appoggio = InputBox(My.Resources.InfoCurInsertID & "(1-" & Settings.CURlist.Count & ")", , Settings.CURid)
        ' Val gives 0 for empty or cancelled input, and CInt rounds to even. For example, "7"
        ' becomes 7, "abc" becomes 0, "3.6" becomes 4 and "2.5" becomes 2.
        CurManageTools(CurMoveToIDEnum.Locate, CInt(Val(Appoggio)))
    End Sub

    Private Sub RUBBERreduce_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RUBBERreduce.Click
        ' The rubber size stays between 1 and 10 in steps of one, and the limits give a beep. Each
        ' change is sent to the editor and saved together, so the next session starts with the
        ' same size.
        If Val(RubberSize) > 1 Then
            RubberSize = Val(RubberSize) - 1
            ShArcMF.TNLexecute("SELECTION_RUBBER POLYGON " & RubberSize)
            SaveSetting("Interface", "RubberSize", RubberSize)
        Else
            AudioUtilities.Beep()
        End If
    End Sub

    Private Sub RUBBERenlarge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RUBBERenlarge.Click
        If Val(RubberSize) < 10 Then
            RubberSize = Val(RubberSize) + 1
            ShArcMF.TNLexecute("SELECTION_RUBBER POLYGON " & RubberSize)
            SaveSetting("Interface", "RubberSize", RubberSize)
        Else
            AudioUtilities.Beep()
        End If
    End Sub


    '*******************************************************************************
    '*                 coupling with COVER BY SAMPLE                              *
    '*******************************************************************************

    Private Function SelectPolygonsByXY(ByVal X As Integer, ByVal Y As Integer, ByRef PolID As Long, ByRef PolCODE As String, ByRef PolMods As String) As Boolean
        ' Selects the polygon under a window pixel and returns its unique ID, code and modifiers
        ' through the ByRef arguments. A square one pixel wide, centred on the clicked world
        ' point, is used as a selection rectangle that replaces any earlier selection. The outputs
        ' are written only when something is selected, and the function returns True in every
        ' case.
        Dim ItemXYfinestra As String    'coordinate xy pixel finestra
        Dim l As Double                 'lato quadratino in pixel
        Dim RW As String                'rettangolo in coordinate mondo
        Dim MyTheme As String           'active theme name
        Dim mx As String                'coord mondo pixel 1,1
        Dim mx2 As String               'coord mondo pixel 2,1
        Dim x1 As Double                'coordinate retgangolo in coordinate pixel schermo
        Dim x2 As Double
        Dim y1 As Double
        Dim y2 As Double
        Dim Numeric As Boolean = False  'risultato funzione

        ' The rectangle selection is made on the theme reported by THEME_ACTIVE, but the count and
        ' attributes are then read from Theme.CurTheme. Both must name the same theme for the
        ' values to come from this click.
        MyTheme = ShArcMF.TNLrequest("THEME_ACTIVE")
        mx = ShArcMF.TNLrequest("PIXEL2WORLD 1 1")       'coordinate mondo 1,1
        mx2 = ShArcMF.TNLrequest("PIXEL2WORLD 2 1")      'coordinate mondo 2,1

        ' l is the world width of one pixel, taken from the X difference between pixels (1,1) and
        ' (2,1), and then halved. If they map to X values of 1000.0 and 1000.5, then l = 0.25.
        l = Math.Abs(Utilities.ToDouble((Split(mx2, " "))(0), -1) - Utilities.ToDouble((Split(mx, " "))(0), -1))   'meters mojo(1 pixel)
        l = l / 2
        ' The click position is converted to world X and Y, and the square extends l on each side.
        ' With l = 0.25 and a world point of (200, 300), the rectangle runs from 199.75 to 200.25
        ' in X and from 299.75 to 300.25 in Y.
        ItemXYfinestra = ShArcMF.TNLrequest("PIXEL2WORLD " & X & " " & Y) 'coordinate click to tegeo xy
        x1 = Utilities.ToDouble((Split(ItemXYfinestra, " "))(0), -1) - l
        y1 = Utilities.ToDouble((Split(ItemXYfinestra, " "))(1), -1) - l
        x2 = x1 + (l * 2)
        y2 = y1 + (l * 2)
        ' TNLFormat builds the coordinate text, and "NEW" makes the selection replace the previous
        ' one.
        RW = "THEME_SELECTION_BYRECT |" & MyTheme & "| POLYGON " & GeoVIS.Utility.TNLFormat("{0} {1} {2} {3}", x1, y1, x2, y2) & " NEW"
        ' Redraw is turned off in both the viewer and the editor during the selection and reads.
        ' The same two flags are turned back on after the reads, on every path through the
        ' function.
        ShArcMultiViewerMain.SuspendRedraw = True
        ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")
        ShArcMF.TNLexecute(RW)
        ' When more than one polygon falls inside the square, only the first one in the selection
        ' is read.
        If Val(ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" & BralaRo.GeoVIS.Theme.CurTheme & "| POLYGON")) > 0 Then
            ShArcMF.TNLexecute("THEME_MOVEFIRST |" & BralaRo.GeoVIS.Theme.CurTheme & "| POLYGON")
            ' The code and percentage attribute names come from Pro.VELMELIN for the RealDominant
            ' setting, so the field names depend on the current settings.
            PolID = CLng(ShArcMF.TNLrequest("THEME_GET_ATTRIBUTE |" & BralaRo.GeoVIS.Theme.CurTheme & "| POLYGON TNSHARCUNIQUEID"))
            PolCODE = ShArcMF.TNLrequest("THEME_GET_ATTRIBUTE |" & BralaRo.GeoVIS.Theme.CurTheme & "| POLYGON " & Pro.VELMELIN.GetCode(BralaRo.LCCSsettings.LCCSsettingType.RealDominant))
            PolMods = ShArcMF.TNLrequest("THEME_GET_ATTRIBUTE |" & BralaRo.GeoVIS.Theme.CurTheme & "| POLYGON " & Pro.VELMELIN.GetPerc(BralaRo.LCCSsettings.LCCSsettingType.RealDominant))
        End If
        ShArcMultiViewerMain.SuspendRedraw = False
        ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
        ' The result is True whether or not a polygon was found. The callers in this form ignore
        ' it and call SelectPolygonsByXY only for its ByRef outputs.
        Numeric = True
        Return Numeric
    End Function


End Class
