' Restores default options on this form, either for every tab or for a single tab, through one
' function that runs a separate block for each tab. Passing no tab runs every block in order.
' Plain preferences are stored through MainInterface.SaveSetting under the "Interface" section.
' The actions-tree block rewrites the interface ini file and then reads it back to rebuild
' ToolbarUsed. The legends block clears legend data and then re-selects the checked view radio
' button before redrawing the map.
Partial Public Class genOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' aTab Nothing resets all tabs. Param matters only to the legends block: blank clears the
    ''' default and layer-specific legends, while otherwise it is the viewer index whose theme
    ''' legend paths are emptied. The result stays False unless execution reaches the final
    ''' assignment, so any exception escaping a block leaves the function without returning True.
    ''' </summary>
    Private Function ResetSettingsToDefault(Optional ByVal aTab As TabPage = Nothing, _
                                            Optional ByVal Param As String = "") As Boolean
        ResetSettingsToDefault = False

        If aTab Is Nothing Or aTab Is TabGeneral Then
            MainInterface.SaveSetting("Interface", "ShowCrossBars", "Show")
            MainInterface.SaveSetting("Interface", "ShowTooltipsAllWindows", "Show")
            MainInterface.SaveSetting("Interface", "ShowTooltipsRaster", "Show")
            MainInterface.SaveSetting("Interface", "ExtendedAttribute", "Show")
            MainInterface.SaveSetting("Interface", "VelmelinShowWinTools", "Hide")
            MainInterface.SaveSetting("Interface", "VelmelinAllowSymbEditing", "No")
            MainInterface.SaveSetting("Interface", "EnableSymbEditingWithVELMELIN", "No")

            MainInterface.SaveSetting("Interface", "BackColorR", "255")
            MainInterface.SaveSetting("Interface", "BackColorG", "255")
            MainInterface.SaveSetting("Interface", "BackColorB", "255")
            MainInterface.SaveSetting("Interface", "WindowsAlpha", "70")
            MainInterface.SaveSetting("Interface", "SelectionColorR", "255")
            MainInterface.SaveSetting("Interface", "SelectionColorG", "255")
            MainInterface.SaveSetting("Interface", "SelectionColorB", "192")
            MainInterface.SaveSetting("Interface", "WindowsSyncro", "Full")
            MainInterface.SaveSetting("Interface", "SelectionSymbology", "Fill")
            MainInterface.SaveSetting("Interface", "OutlineSelSize", "M")
            MainInterface.SaveSetting("Interface", "RubberSize", "2")

            ' This flag is set directly on the shared declarations rather than stored as a
            ' setting.
            DichiarazioniGeoVIS.FlagShowSelectionLimit = True
        End If

        If aTab Is Nothing Or aTab Is TabMainToolbar Then
            MainInterface.SaveSetting("Interface", "ShowToolbarTable", "Show")
            MainInterface.SaveSetting("Interface", "ShowToolbarClipboard", "Show")
            MainInterface.SaveSetting("Interface", "ShowToolbarMeasure", "Show")
            MainInterface.SaveSetting("Interface", "ShowToolbarVelmelinSettings", "Show")
            MainInterface.SaveSetting("Interface", "ShowToolbarMultipleWindows", "Show")
            MainInterface.SaveSetting("Interface", "ShowToolbarSymbologyType", "Show")
        End If

        If aTab Is Nothing Or aTab Is TabActionsTree Then
            Dim aLine As String
            Dim objReader As System.IO.StreamReader
            Dim objWriter As System.IO.StreamWriter

            ' Append is False, so the file is overwritten and afterwards holds only the twelve
            ' ACTION lines below.
            objWriter = New System.IO.StreamWriter(DichiarazioniGeoVIS.Settings.AppInterfaceIniFile, False)

            ' Each line is fixed-width: "ACTION" (6 chars) plus 24 spaces fills columns 0–29, so
            ' the action name starts at column 30. For this line, Substring(30) in the reader
            ' gives "ProjManag".
            objWriter.WriteLine("ACTION" + Space(24) & "ProjManag")
            objWriter.WriteLine("ACTION" + Space(24) & "MadCatLoadRasterData")
            objWriter.WriteLine("ACTION" + Space(24) & "MadCatRegionOfInterest")
            objWriter.WriteLine("ACTION" + Space(24) & "MadCatSegmentation")
            objWriter.WriteLine("ACTION" + Space(24) & "MadCatSamplesManagement")
            objWriter.WriteLine("ACTION" + Space(24) & "MadCatExtraLayerManagement")
            objWriter.WriteLine("ACTION" + Space(24) & "MadCatReferenceLayerManagement")
            objWriter.WriteLine("ACTION" + Space(24) & "DrawingByPolygons")
            objWriter.WriteLine("ACTION" + Space(24) & "MadCatPolygonsClassification")
            objWriter.WriteLine("ACTION" + Space(24) & "MadCatChangeDetection")
            objWriter.WriteLine("ACTION" + Space(24) & "MadCatExtendedCodingTools")
            objWriter.WriteLine("ACTION" + Space(24) & "MadCatExportingData")

            objWriter.Close()

            Dim Voice As String
            ' ToolbarUsed is emptied first so its order follows the file's line order. Names
            ' absent from ToolbarAll are skipped without error.
            ToolbarUsed.Clear()
            objReader = New System.IO.StreamReader(DichiarazioniGeoVIS.Settings.AppInterfaceIniFile)
            Do While objReader.EndOfStream = False
                aLine = objReader.ReadLine
                ' Substring(0, 30) needs every line to be at least 30 characters long, otherwise
                ' it throws. The keyword match ignores case because the third argument is True.
                If String.Compare(Trim(aLine.Substring(0, 30)), "ACTION", True) = 0 Then
                    Voice = Trim(aLine.Substring(30))
                    If ToolbarAll.Contains(Voice) Then
                        ToolbarUsed.Add(ToolbarAll.Item(Voice))
                        'Abilito/Disabilito sottomenù
                        If String.Compare(Voice, "MadCatRegionOfInterest", True) = 0 Then
                            ' With no current ROI, reset is disabled and restore is enabled.
                            ' Otherwise the reverse applies, so exactly one of the two submenus is
                            ' enabled.
                            If Settings.ROIcurrent = "" Then
                                ToolMenuEnable("MCMLresetSel", False)
                                ToolMenuEnable("MCMLrestoreSel", True)
                            Else
                                ToolMenuEnable("MCMLresetSel", True)
                                ToolMenuEnable("MCMLrestoreSel", False)
                            End If
                        End If
                    End If
                End If
            Loop
            objReader.Close()
        End If

        If aTab Is Nothing Or aTab Is TabLegends Then
            ' A Param of only spaces counts as empty here, because it is trimmed first.
            If Trim(Param) = String.Empty Then
                My.Forms.MainForm.ShArcMultiViewerMain.LegendDefaultClear()
                My.Forms.MainForm.ShArcMultiViewerMain.LegendSpecificClearTheme(Settings.LayerMain)
                My.Forms.MainForm.ShArcMultiViewerMain.LegendSpecificClearTheme(Settings.LayerSamples)
                My.Forms.MainForm.ShArcMultiViewerMain.LegendSpecificClearTheme(Settings.LayerExtra)

                ' The legend type depends on whether VELMELIN is loaded. FlagLoadingCS is raised
                ' around the checkbox change and lowered afterwards. Any exception from the
                ' settings form is discarded so the reset carries on.
                If Pro.VELMELIN.IsLoaded(False) Then
                    VELMELIN.General.VELMELINCurLegendType = VELMELIN.General.VELMELINLegendType.VelmelinSingle
                    Try
                        My.Forms.velmelinChangeSettings.FlagLoadingCS = True
                        My.Forms.velmelinChangeSettings.chkVelmelinSingle.Checked = True
                        My.Forms.velmelinChangeSettings.FlagLoadingCS = False
                    Catch ex As Exception
                    End Try
                Else
                    VELMELIN.General.VELMELINCurLegendType = VELMELIN.General.VELMELINLegendType.StandardSingle
                    Try
                        My.Forms.velmelinChangeSettings.FlagLoadingCS = True
                        My.Forms.velmelinChangeSettings.chkStandardSingle.Checked = True
                        My.Forms.velmelinChangeSettings.FlagLoadingCS = False
                    Catch ex As Exception
                    End Try
                End If
            Else
                Dim aStr As String
                Dim z As Integer
                Dim aTh As Integer

                ' Themes are addressed by 1-based index from 1 to the count. CInt(Param) turns,
                ' for example, "2" into viewer 2; a non-numeric Param throws here.
                aTh = Settings.GeneralThemes.CountThemes(True, True, True, True)
                For z = 1 To aTh
                    'Leggo il nome del pkc
                    aStr = Settings.GeneralThemes.ItemName(z)
                    My.Forms.MainForm.ShArcMultiViewerMain.Item(CInt(Param)).Themes.Item(aStr).LegendPointPath = String.Empty
                    My.Forms.MainForm.ShArcMultiViewerMain.Item(CInt(Param)).Themes.Item(aStr).LegendArcPath = String.Empty
                    My.Forms.MainForm.ShArcMultiViewerMain.Item(CInt(Param)).Themes.Item(aStr).LegendPolygonPath = String.Empty
                Next z
            End If

            ' Unchecking and rechecking the selected button leaves the selection unchanged but
            ' raises its CheckedChanged twice, so its handling runs again. Only the first checked
            ' button in this order is toggled.
            If radioView0.Checked Then
                radioView0.Checked = False
                radioView0.Checked = True
            ElseIf radioView1.Checked Then
                radioView1.Checked = False
                radioView1.Checked = True
            ElseIf radioView2.Checked Then
                radioView2.Checked = False
                radioView2.Checked = True
            ElseIf radioView3.Checked Then
                radioView3.Checked = False
                radioView3.Checked = True
            End If
            ' The redraw happens after the legend changes so the map shows them.
            My.Forms.MainForm.ShArcMF.DoCommandID(CMD_ZOOMREDRAW)
        End If

        If aTab Is Nothing Or aTab Is TabSpecific Then
            ' Both values come from the default members of the same name rather than literals.
            MainInterface.SaveSetting("Interface", "Dot2SegSingle", Dot2SegSingleDefault)
            MainInterface.SaveSetting("Interface", "Dot2SegMixed", Dot2SegMixedDefault)
        End If

        ' This runs whatever aTab is, so resetting any single tab also re-checks this box.
        chkAllowNormalSymbEditWhenVelmelinIsSet.Checked = True

        ' This is reached only when no block threw.
        ResetSettingsToDefault = True
    End Function

End Class
