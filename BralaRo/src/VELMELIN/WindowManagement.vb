' Rebuilds and updates the VELMELIN legend window and the main polygon layer's legend.
' WindowFullRebuild writes colours to a .sho file, loads that legend onto the main layer and
' refills the window. It then sets the window's labels by version and calls WindowToolsReset to
' show or hide tool buttons. WindowAddUserClass adds one class to the map legend through text
' commands sent to MainForm.ShArcMF, and to the window's tree. WindowVisibilityToggle shows or
' hides the window. Option Compare Text makes string checks here case-insensitive, such as the
' settings values compared with "Show" and "Yes".
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports BralaRo.GeoVIS
Namespace VELMELIN
Module WindowManagement

    ''' <summary>
    ''' Returns True whenever it reaches the end. With ShowForm set, the window is shown with
    ''' MainForm as its owner, but only if it is currently hidden.
    ''' </summary>
    Public Function WindowFullRebuild(Optional ByVal aLCCSpath As String = "", Optional ByVal aLCCSlegendName As String = "", Optional ByVal ShowForm As Boolean = False, Optional ByVal ForceShowUserCkasses As Boolean = False) As Boolean
        Dim mycursor As Cursor = System.Windows.Forms.Cursor.Current
        Dim TempFile As String = SHOmanagement.SHOdefaultPath(False)
        Dim Res As Boolean = False

        If aLCCSpath = String.Empty Then aLCCSpath = Pro.VELMELIN.LCCSpath
        If aLCCSlegendName = String.Empty Then aLCCSlegendName = Pro.VELMELIN.LCCSlegendName

        'LEGGO il legenda VELMELIN
        SHOmanagement.SHOsaveColorToSHO(TempFile, 1, "")
        ' The colours must be saved to TempFile on the line above before this load, because this
        ' reads that same file back onto the main layer.
        LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, VELMELINLegendType.VelmelinSingle, TempFile)
        ' The fill type is taken from the legend just loaded. WindowAddUserClass later reads this
        ' FillType to choose the layout of its LEGEND_ADDITEM command.
        Settings.GeneralThemes.Item(Settings.LayerMain).FillType = LegendSetFillTypeFromLegend(Settings.LayerMain)

        'CARICA la LISTA degli oggetti VELMELIN
        velmelinLegend.ResetImageList()
        ' ForceShowUserCkasses is passed straight through to the list reset.
        velmelinLegend.ResetList(ForceShowUserCkasses)

        'imposta le etichette della finestra VELMELIN in base alla versione
        Select Case Pro.VELMELIN.GetVersion
            Case LCCSsettings.LCCSversionType.Version3
                velmelinLegend.lbl1.Text = My.Resources.ButtonLCCScode
                velmelinLegend.lbl2.Text = My.Resources.ButtonLCCSxml
                velmelinLegend.lbl3.Text = My.Resources.ButtonLCCSuserName
                velmelinLegend.lbl4.Text = My.Resources.ButtonLCCSuserDescription
            Case LCCSsettings.LCCSversionType.Version2Code, LCCSsettings.LCCSversionType.Version2Classifiers
                velmelinLegend.lbl1.Text = My.Resources.ButtonLCCScode
                velmelinLegend.lbl2.Text = My.Resources.ButtonLCCSclassifiers
                velmelinLegend.lbl3.Text = My.Resources.ButtonLCCSlccsLabel
                velmelinLegend.lbl4.Text = My.Resources.ButtonLCCSuserDescription
            ' For NotLoaded and NotSet no label is changed, so the four labels keep whatever text
            ' they already had.
            Case LCCSsettings.LCCSversionType.NotLoaded
            Case LCCSsettings.LCCSversionType.NotSet
        End Select

        ' Runs after the labels are set and reads the version again to choose which tool buttons
        ' are visible.
        WindowToolsReset()

        If ShowForm And Not velmelinLegend.Visible Then velmelinLegend.Show(MainForm)

        Res = True
        Return Res

    End Function

    ''' <summary>
    ''' Adds the class to the current theme's legend, saves that legend, then adds a tree node under
    ''' a version-specific parent. It records the class as current and returns True.
    ''' </summary>
    Public Function WindowAddUserClass(ByRef aClasse As VelmelinClasses, ByVal HighlightNode As Boolean) As Boolean

        Dim res As Boolean = False

        '----------------------------
        'intervento su shapefile  
        Dim mycommand As String
        ' Layers with VELMELIN fill take a different parameter layout after the map code, so each
        ' string keeps its own field count.
        If Settings.GeneralThemes.Item(Settings.LayerMain).FillType = GeoVISpro.FillType.VelmelinLayer Then
            ' Fields are pipe-delimited: theme, POLYGON, code, code, map code, then
            ' space-separated numbers. For example, fill 10 20 30 and border 0 0 0 give "7 4 255
            ' 255 255 10 20 30 0 0 0 0 0 0".
            mycommand = "LEGEND_ADDITEM |" & Theme.CurTheme & "| POLYGON |" & aClasse.Code & "| |" & aClasse.Code & "| |" & aClasse.MapCode & "| 7 4 255 255 255 " & aClasse.Symbol.FillR & " " & aClasse.Symbol.FillG & " " & aClasse.Symbol.FillB & " " & aClasse.Symbol.BorderR & " " & aClasse.Symbol.BorderG & " " & aClasse.Symbol.BorderB & " 0 0 0"
        Else
            ' With the same colours this gives "0 1 10 20 30 0 0 0 0 0 0 0 0 0": the fill comes
            ' right after "0 1", followed by the border and six zeros.
            mycommand = "LEGEND_ADDITEM |" & Theme.CurTheme & "| POLYGON |" & aClasse.Code & "| |" & aClasse.Code & "| |" & aClasse.MapCode & "| 0 1 " & aClasse.Symbol.FillR & " " & aClasse.Symbol.FillG & " " & aClasse.Symbol.FillB & " " & aClasse.Symbol.BorderR & " " & aClasse.Symbol.BorderG & " " & aClasse.Symbol.BorderB & " 0 0 0 0 0 0"
        End If
        MainForm.ShArcMF.TNLexecute(mycommand)

        '----------------------------
        'lccsleg
        Dim mylegenda As String
        ' With VELMELIN loaded, the legend is saved beside the VELMELIN legend and its colours are
        ' reloaded and saved back. Otherwise it only goes to a temporary .sho file.
        If Pro.VELMELIN.IsLoaded(False) Then
            mylegenda = SHOmanagement.SHObesideLegendPath("", "", False)
            MainForm.ShArcMF.TNLexecute("THEME_SAVELEGEND |" & Theme.CurTheme & "| |" & mylegenda & "| POLYGON")
            ' The colours are read from the file the theme legend was just saved to, so they
            ' include the class added above. They are then written back with the same arguments
            ' used in WindowFullRebuild.
            SHOmanagement.SHOloadColorFromSHO(mylegenda)
            SHOmanagement.SHOsaveColorToSHO(mylegenda, 1, "")
        Else
            mylegenda = GetTempFileName(".sho")
            MainForm.ShArcMF.TNLexecute("THEME_SAVELEGEND |" & Theme.CurTheme & "| |" & mylegenda & "| POLYGON")
        End If

        '----------------------------
        ' aggiungo la classe anche al tree in finestra VELMELIN
        velmelinLegend.ilClasses.Images.Add(aClasse.Key, aClasse.Symbol.BitmapNormal)
        ' Stays Nothing for NotLoaded and NotSet, so no tree node is added. The class still
        ' becomes the current class below.
        Dim myNodeParent As TreeNode = Nothing
        Select Case Pro.VELMELIN.GetVersion
            Case LCCSsettings.LCCSversionType.Version3
                If aClasse.IsMixed Then
                    myNodeParent = velmelinLegend.tvClasses.Nodes.Item("VELMELIN3_USERMIXED")
                Else
                    myNodeParent = velmelinLegend.tvClasses.Nodes.Item("VELMELIN3_USER")
                End If
            Case LCCSsettings.LCCSversionType.Version2Code
                ' Groups 1 to 8 get their own node, and any other value, including 0, goes under
                ' group 9. For example, Group 3 gives key "VELMELIN2_GROUP_3".
                If aClasse.Group >= 1 And aClasse.Group <= 8 Then
                    myNodeParent = velmelinLegend.tvClasses.Nodes.Item("VELMELIN2_GROUP_" & Trim(aClasse.Group))
                Else
                    myNodeParent = velmelinLegend.tvClasses.Nodes.Item("VELMELIN2_GROUP_9")
                End If
            Case LCCSsettings.LCCSversionType.Version2Classifiers
                myNodeParent = velmelinLegend.tvClasses.Nodes.Item("VELMELIN2_GROUP")
        End Select
        If myNodeParent IsNot Nothing Then
            ' The node key and image key both equal aClasse.Key, the key its bitmap was added
            ' under in ilClasses. This lets the node find its icon.
            Dim myNodeChild As TreeNode = myNodeParent.Nodes.Add(aClasse.Key, aClasse.MapCode, aClasse.Key)
            myNodeChild.SelectedImageKey = aClasse.Key
            ' The key is also stored in Tag, so handlers can read the class key from the node
            ' itself.
            myNodeChild.Tag = aClasse.Key
            myNodeChild.Checked = True
            myNodeChild.ToolTipText = aClasse.UserLabel
            ' Expands the parent nodes and scrolls so the new node can be seen.
            myNodeChild.EnsureVisible()
        End If
        ' The current class and the collection's last managed class both refer to the newly added
        ' class.
        LCCScurrentClass = aClasse
        ClassCollection.LastManagedClass = LCCScurrentClass

        ' Highlighting happens only when the window is visible and the caller asks for it.
        If velmelinLegend.Visible And HighlightNode Then
            velmelinLegend.HighlightCurrentClass(LCCScurrentClass.Key, "")
        End If

        res = True
        Return res

    End Function
    ''' <summary>
    ''' Border tools are shown only when the setting "VelmelinShowWinTools" reads "Show", which is
    ''' the setting default "Hide" otherwise, and the interface is not FRA. Graph buttons and the
    ''' tsVelmelin strip appear only for Version3. No return value is set, so it returns False.
    ''' </summary>
    Public Function WindowToolsReset() As Boolean

        If LoadSetting("Interface", "VelmelinShowWinTools", "Hide") = "Show" And Settings.AppInterface <> InterfaceType.FRA Then
            velmelinLegend.btBorderColors.Visible = True
            velmelinLegend.btBorder.Visible = True
            velmelinLegend.tbBorder.Visible = True
        Else
            velmelinLegend.btBorderColors.Visible = False
            velmelinLegend.btBorder.Visible = False
            velmelinLegend.tbBorder.Visible = False
        End If

        Dim velmelinVersion As LCCSsettings.LCCSversionType = Pro.VELMELIN.GetVersion
        If velmelinVersion = LCCSsettings.LCCSversionType.Version3 Then
            velmelinLegend.tsVelmelin.Visible = True
            velmelinLegend.btGraphClass.Visible = True
            velmelinLegend.btGraphAll.Visible = True
        Else
            velmelinLegend.tsVelmelin.Visible = False
            velmelinLegend.btGraphClass.Visible = False
            velmelinLegend.btGraphAll.Visible = False
        End If

        'disabilitato per errore tnx
        If LoadSetting("Interface", "VelmelinAllowSymbEditing", "No") = "Yes" Then
        End If

    End Function
    ''' <summary>
    ''' Toggle and Show act only when VELMELIN is loaded, but Hide always acts. Every hide also stops
    ''' digitizing.
    ''' </summary>
    Public Function WindowVisibilityToggle(ByVal anAction As LCCStoggleType) As Boolean
        Dim res As Boolean = False

        Select Case anAction
            Case LCCStoggleType.Toggle
                If Pro.VELMELIN.IsLoaded(False) Then
                    If velmelinLegend.Visible Then
                        velmelinLegend.Visible = False
                        ' Stops digitizing whenever this branch hides the window.
                        ExecuteFunction_Base("IACTdigitstop")
                    Else
                        velmelinLegend.Visible = True
                    End If
                End If
            Case LCCStoggleType.Show
                If Pro.VELMELIN.IsLoaded(False) Then
                    velmelinLegend.Visible = True
                End If
            Case LCCStoggleType.Hide
                velmelinLegend.Visible = False
                ExecuteFunction_Base("IACTdigitstop")
        End Select
        ' Focus goes back to the main form after every action, including one that changed nothing.
        MainForm.Focus()
        ' This returns the actual visibility, so Show returns False when VELMELIN is not loaded.
        res = velmelinLegend.Visible
        Return res

    End Function

End Module
End Namespace
