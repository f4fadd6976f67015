' A dialog for choosing how a region of interest is processed: inside or outside, and whether
' inside or outside polygons are preserved. Load registers the form's window handle through a TNL
' command, then restores the three choices from the "Interface" settings. Each control's change
' handler saves its own choice at once and calls ResetBitmap, so the preview picture always
' matches the current controls. FormClosed sends the matching reset command and then refreshes the
' main viewer.
Imports BralaRo.GeoVIS

Public Class madROItype
    Private Sub madROItype_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' This undoes the owner registration made in Load with the same handle. The refresh then
        ' makes the main viewer redraw after the dialog goes away.
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CInt(Me.Handle))
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub madROItype_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The window handle is sent as an integer inside the command text. FormClosed sends
        ' GOOGLE_RESET_OWNER with the same value.
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CInt(Me.Handle))


        Me.Icon = DichiarazioniGeoVIS.Settings.AppIcon
        Me.Text = My.Resources.ToolRoiWindow

        Me.btCancel.Text = My.Resources.btROIdisable
        Me.btOk.Text = My.Resources.btROIenable

        Me.radInside.Text = My.Resources.ToolRoiInside
        Me.radOutside.Text = My.Resources.ToolRoiOutside
        ' Any stored value other than "Outside", including the default, selects Inside. Setting
        ' Checked here can raise the change handlers, which write the same value back to the
        ' settings.
        If MainInterface.LoadSetting("Interface", "RoiProcess", "Inside") = "Outside" Then
            Me.radOutside.Checked = True
        Else
            Me.radInside.Checked = True
        End If

        Me.chkPreserveInside.Text = My.Resources.ToolRoiPreserveInsidePolygons
        If MainInterface.LoadSetting("Interface", "RoiPreserveInside", "No") = "Yes" Then
            Me.chkPreserveInside.Checked = True
        Else
            Me.chkPreserveInside.Checked = False
        End If

        Me.chkPreserveOutside.Text = My.Resources.ToolRoiPreserveOutsidePolygons
        If MainInterface.LoadSetting("Interface", "RoiPreserveOutside", "No") = "Yes" Then
            Me.chkPreserveOutside.Checked = True
        Else
            Me.chkPreserveOutside.Checked = False
        End If

        ' This runs after all three controls are restored, so the preview reflects their final
        ' combined state.
        ResetBitmap()
    End Sub

    Friend Sub ResetBitmap()
        Dim Keys As String
        If Me.radInside.Checked Then
            Keys = "I"
        Else
            Keys = "O"
        End If
        If Me.chkPreserveInside.Checked Then
            Keys = Keys & "S"
        Else
            Keys = Keys & "N"
        End If
        If Me.chkPreserveOutside.Checked Then
            Keys = Keys & "S"
        Else
            Keys = Keys & "N"
        End If
        Select Case Keys
            Case "INN"
                Me.panelImage.BackgroundImage = My.Resources.BitmapGestioneROI_INN
            Case "ISN"
                Me.panelImage.BackgroundImage = My.Resources.BitmapGestioneROI_ISN
            Case "INS"
                Me.panelImage.BackgroundImage = My.Resources.BitmapGestioneROI_INS
            Case "ISS"
                Me.panelImage.BackgroundImage = My.Resources.BitmapGestioneROI_ISS
            Case "ONN"
                Me.panelImage.BackgroundImage = My.Resources.BitmapGestioneROI_ONN
            Case "OSN"
                Me.panelImage.BackgroundImage = My.Resources.BitmapGestioneROI_OSN
            Case "ONS"
                Me.panelImage.BackgroundImage = My.Resources.BitmapGestioneROI_ONS
            Case "OSS"
                Me.panelImage.BackgroundImage = My.Resources.BitmapGestioneROI_OSS
        End Select
    End Sub

    ''' <summary>
    ''' One handler serves both radio buttons, so a single switch can fire it twice. Both calls read
    ''' radInside, so they save the same value.
    ''' </summary>
    Private Sub rads_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radInside.CheckedChanged, radOutside.CheckedChanged
        If Me.radInside.Checked Then
            MainInterface.SaveSetting("Interface", "RoiProcess", "Inside")
        Else
            MainInterface.SaveSetting("Interface", "RoiProcess", "Outside")
        End If
        ResetBitmap()
    End Sub

    ''' <summary>
    ''' The setting is stored as "Yes" or "No", which is the same form Load compares against.
    ''' </summary>
    Private Sub chkPreserveInside_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPreserveInside.CheckedChanged
        If Me.chkPreserveInside.Checked Then
            MainInterface.SaveSetting("Interface", "RoiPreserveInside", "Yes")
        Else
            MainInterface.SaveSetting("Interface", "RoiPreserveInside", "No")
        End If
        ResetBitmap()
    End Sub

    Private Sub chkPreserveOutside_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPreserveOutside.CheckedChanged
        If Me.chkPreserveOutside.Checked Then
            MainInterface.SaveSetting("Interface", "RoiPreserveOutside", "Yes")
        Else
            MainInterface.SaveSetting("Interface", "RoiPreserveOutside", "No")
        End If
        ResetBitmap()
    End Sub
End Class
