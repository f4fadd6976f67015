' Runs a tool window that sends text commands through MainForm.ShArcMF to set up and start a
' cover-by-sample run on the current theme. Load registers the window handle as owner with
' GOOGLE_SET_OWNER, and FormClosed undoes this with GOOGLE_RESET_OWNER. Each code button clears
' the shared coverage and diameter on velmelinModifyClass, then sends COVERBYSAMPLE_SETTINGS
' followed by COVERBYSAMPLE_ACTIVATE. The public functions CheckIfPolygonCoded and UpdateInfo
' store polygon and cover data in velmelinModifyClass shared members and fill the result labels.
#Region " IMPORTs "
Imports BralaRo.GeoVIS
#End Region

Public Class velmelinSetCoverBySample
#Region " FORM "

    Private Sub velmelinSetCoverBySample_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Passes the same handle value used in Load to undo the owner registration, then refreshes
        ' the viewer and stops digitizing.
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CType(Me.Handle, Integer))
        MainForm.ShArcMultiViewerMain.Refresh()
        ExecuteFunction_Base("IACTdigitstop")
    End Sub

    Private Sub velmelinSetCoverBySample_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CType(Me.Handle, Integer))
        ' Restores the position last saved by the Move handler.
        Me.Location = DichiarazioniGeoVIS.PositionSetCoverBySample

        Me.Text = My.Resources.Resources.ToolMadCatCodeBySubSample
        ' Starts the slider at 4, so the percentage label reads its text followed by " (4)".
        Me.tbPercSample.Value = 4
        Me.lblPercSample.Text = My.Resources.Resources.ToolCodeBySamplePerc & " (" & tbPercSample.Value & ")"
        Me.lblSamplesNumber.Text = My.Resources.Resources.ToolCodeBySampleNumber
        Me.udSamplesNumber.Value = 3
        Me.lblMinimumSize.Text = My.Resources.Resources.ToolCodeBySampleMinArea
        Me.udMinimumSize.Value = 0
        Me.lblPolygonArea.Text = My.Resources.Resources.InfoPolygonArea
        Me.lblCover.Text = My.Resources.Resources.InfoSaveObjectCoverPerc
        Me.lblDiam.Text = My.Resources.Resources.ToolVelmelinDiam
        ' The result labels start blank and are filled only by CheckIfPolygonCoded and UpdateInfo.
        Me.lblPolygonAreaValue.Text = String.Empty
        Me.lblCoverValue.Text = String.Empty
        Me.lblDiamValue.Text = String.Empty
        Me.btClose.Text = My.Resources.Resources.ButtonClose
        Me.btCodeFull.Text = My.Resources.Resources.ButtonCodeAllPolygon
        Me.btCodeSample.Text = My.Resources.Resources.ButtonCodeSubSamples
    End Sub

    Private Sub velmelinSetCoverBySample_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Saves the position only while the form is visible, so the stored value follows moves of
        ' the shown window.
        If Me.Visible Then
            DichiarazioniGeoVIS.PositionSetCoverBySample = Me.Location
        End If

    End Sub

    Private Sub velmelinSetCoverBySample_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        ' Together with MouseLeave, focus goes to the form while the pointer hovers over it and
        ' back to the viewer when the pointer leaves.
        Me.Focus()
    End Sub

    Private Sub velmelinSetCoverBySample_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        MainForm.ShArcMultiViewerMain.Focus()
    End Sub

#End Region

#Region " CONTROLS "

    Private Sub tbPercSample_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPercSample.Scroll
        ' Uses the same label format as Load, so the text tracks the slider while it is dragged.
        Me.lblPercSample.Text = My.Resources.Resources.ToolCodeBySamplePerc & " (" & tbPercSample.Value & ")"
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        ExecuteFunction_Base("IACTdigitstop")
        ' Hides rather than closes, so FormClosed does not run and the owner registration stays in
        ' place, while digitizing is still stopped.
        Me.Hide()
    End Sub

    Private Sub btCodeFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCodeFull.Click
        '**************************************************************************************************
        '  ATTENZIONE  NON USARE MAI IL PARAMETRO IRYGEO XCHG -                                           *
        '**************************************************************************************************
        velmelinModifyClass.COVERDIAMdiameter = 0
        ' Clears values from any previous polygon before a new run starts.
        velmelinModifyClass.COVERDIAMcoverage = 0
        Me.lblPolygonAreaValue.Text = String.Empty
        Me.lblCoverValue.Text = String.Empty
        Me.lblDiamValue.Text = String.Empty

        ' Sends the fixed values 100 and 99999999999999 where the sample button sends the slider
        ' percentage and the minimum size. The settings command is sent before ACTIVATE.
        MainForm.ShArcMF.TNLexecute("COVERBYSAMPLE_SETTINGS |" & Theme.CurTheme & "| CIRCLE 100 99999999999999")
        MainForm.ShArcMF.TNLexecute("COVERBYSAMPLE_ACTIVATE")
    End Sub

    Private Sub btCodeSample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCodeSample.Click
        '**************************************************************************************************
        '  ATTENZIONE  NON USARE MAI IL PARAMETRO IRYGEO XCHG -                                           *
        '**************************************************************************************************
        velmelinModifyClass.COVERDIAMdiameter = 0
        velmelinModifyClass.COVERDIAMcoverage = 0
        Me.lblPolygonAreaValue.Text = String.Empty
        Me.lblCoverValue.Text = String.Empty
        Me.lblDiamValue.Text = String.Empty

        ' Creates the Area attribute only when it is missing, because CheckIfPolygonCoded reads it
        ' later.
        If Not Servizio.AttributeExists(Theme.CurTheme, DichiarazioniGeoVIS.FeatureType.Polygons, "Area") Then
            MainForm.ShArcMF.TNLexecute("ADDITEM |" & Theme.CurTheme & "| POLYGON Area S 25 10")
        End If

        ' With the slider at 4 and a minimum size of 0, the command ends with "CIRCLE  4 0".
        MainForm.ShArcMF.TNLexecute("COVERBYSAMPLE_SETTINGS |" & Theme.CurTheme & "| CIRCLE  " & tbPercSample.Value & " " & udMinimumSize.Value)
        MainForm.ShArcMF.TNLexecute("COVERBYSAMPLE_ACTIVATE")
    End Sub

#End Region

#Region " FUNCTIONS "
    Public Function CheckIfPolygonCoded(ByVal aPolID As Long) As Boolean
        CheckIfPolygonCoded = False
        ' Selects the polygon by TNSHARCUNIQUEID, then zooms to it and outlines it. The code,
        ' modifiers and Area values are read only while it is selected, before
        ' THEME_SELECTION_NONE clears the selection. The function returns True on every path.
        velmelinModifyClass.PolID = aPolID

        ' select polygon
        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & Theme.CurTheme & "| POLYGON TNSHARCUNIQUEID = " & aPolID.ToString)
        ' zoom to selected polygon
        MainForm.ShArcMF.TNLexecute("ZOOM_THEME_SELECTED |" & Theme.CurTheme & "|")

        ' colored outline
        ExecuteFunction("MCMLcoloredOutline", "")

        'Recupero i dati
        velmelinModifyClass.PolCODE = MainForm.ShArcMF.TNLrequest("THEME_SELECTED_ATTRIBVALUE |" & Theme.CurTheme & "| POLYGON |" & Pro.VELMELIN.GetCodeActive & "|")
        velmelinModifyClass.PolMODS = MainForm.ShArcMF.TNLrequest("THEME_SELECTED_ATTRIBVALUE |" & Theme.CurTheme & "| POLYGON |" & Pro.VELMELIN.GetPerc(BralaRo.LCCSsettings.LCCSsettingType.Modifiers) & "|")
        Dim areaVal As Single = QUARELIO.Utilities.ToSingle(MainForm.ShArcMF.TNLrequest("THEME_SELECTED_ATTRIBVALUE |" & Theme.CurTheme & "| POLYGON |Area|"), -1)

        ' annulla selezione
        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & Theme.CurTheme & "| POLYGON")

        ' visualizza area
        Me.lblPolygonAreaValue.Text = areaVal & " sqm [code: " & velmelinModifyClass.PolCODE & "]"
        ' Coverage and diameter stay blank until UpdateInfo supplies them for this polygon.
        Me.lblCoverValue.Text = String.Empty
        Me.lblDiamValue.Text = String.Empty

        Return True
    End Function

    Public Function UpdateInfo(ByVal aCoverPercentage As Single, ByVal aCrownDiameter As Single) As Boolean
        UpdateInfo = False

        velmelinModifyClass.COVERDIAMcoverage = aCoverPercentage
        velmelinModifyClass.COVERDIAMdiameter = aCrownDiameter

        ' When the interface reports "1", the stored diameter is converted with
        ' RealDistance_FromMercator at the active view's center Y. Otherwise the raw
        ' aCrownDiameter set above is kept.
        If MainForm.ShArcMF.TNLrequest("GOOGLE_INTERFACE_ISOPEN") = "1" Then velmelinModifyClass.COVERDIAMdiameter = QUARELIO.CoordUtilities.RealDistance_FromMercator(aCrownDiameter, MainForm.ShArcMultiViewerMain.ActiveView.Extents.CenterY)

        ' These labels format the shared velmelinModifyClass values, so both must be assigned before
        ' this line.
        Me.lblCoverValue.Text = velmelinModifyClass.CoverInterval(velmelinModifyClass.FormatIntervalType.RealValue)
        Me.lblDiamValue.Text = velmelinModifyClass.DiamSizeInterval(velmelinModifyClass.DiamSizeType.Diameter, velmelinModifyClass.FormatIntervalType.RealValue)

        ' Returns True on every path, once both labels are set.
        Return True
    End Function

    Public Function SaveInfo() As Boolean

    End Function

#End Region

End Class
