' Displays an image file in an ActiveX viewer, lets the user zoom and pan it, and saves a bitmap
' copy. LoadImage must run before the form is useful: it loads the file, keeps the supplied object
' in Tag for later saving, and starts the viewer in zoom-window mode. The four mode buttons behave
' as a radio group, each handler unchecking the other three before setting the viewer's interact
' mode. Load and FormClosed bracket the form's lifetime with paired owner commands sent through
' MainForm.ShArcMF, both carrying this form's window handle.
Imports BralaRo.VELMELIN.VELMELIN3procedures
Imports BralaRo.VELMELIN.General
Imports BralaRo.ErrorVIS
Imports BralaRo.GeoVIS
Imports QUARELIO.AudioUtilities
Imports BralaRo.VELMELIN
Imports IMAGEVIEWERLib

Public Class genShowImage

    Private Sub genShowImage_FormClosed( _
        ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.FormClosedEventArgs) _
        Handles MyBase.FormClosed
        ' Closing sends three things in order: a selection command built from Theme.CurTheme, the
        ' reset command with the same handle text used at load, and a refresh of the main
        ' multi-viewer.
        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & Theme.CurTheme & "| POLYGON")
        'start---my part
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Me.Handle.ToString)
        'end---my part
        MainForm.ShArcMultiViewerMain.Refresh()

    End Sub

    Private Sub genShowImage_Load( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles MyBase.Load

        ' The handle is sent as text, so FormClosed must build the reset command from the same
        ' Me.Handle.ToString to match it.
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Me.Handle.ToString)

        ' The title is left blank, and the toolbar tooltips are taken from the resource strings.
        Me.Text = String.Empty
        Me.btSave.ToolTipText = My.Resources.ButtonSaveAs
        Me.btZoomAll.ToolTipText = My.Resources.ToolZoomAll
        Me.btZoomIn.ToolTipText = My.Resources.ToolZoomIn
        Me.btZoomOut.ToolTipText = My.Resources.ToolZoomOut
        Me.btZoomBack.ToolTipText = My.Resources.ToolZoomBack
        Me.btZoomNext.ToolTipText = My.Resources.ToolZoomNext
        Me.btZoomRect.ToolTipText = My.Resources.ToolZoomRect
        Me.btZoomPan.ToolTipText = My.Resources.ToolZoomPan
        Me.btZoomInOut.ToolTipText = My.Resources.ToolZoomInOut
        Me.btZoomDinamic.ToolTipText = My.Resources.ToolZoomDinamic

    End Sub

    Private Sub tsTools_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsTools.MouseHover

        Me.Focus()

    End Sub

    Private Sub btSave_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles btSave.Click

        Using d As New System.Windows.Forms.SaveFileDialog
        Dim sBuf As String

        ' Tag must hold the VelmelinClasses set by LoadImage, otherwise this cast throws. The bitmap
        ' is regenerated from it rather than copied from the image on screen.
        sBuf = VELMELIN3procedures.GraphMake(CType(Me.Tag, VelmelinClasses), GraphMakeType.Bitmap)
        ' If GraphMake returns a path that does not exist, the click does nothing at all, without
        ' a dialog or a beep.
        If System.IO.File.Exists(sBuf) = True Then
            d.Filter = "File BMP (*.bmp)|*.bmp|All files (*.*)|*.*"
            d.DefaultExt = "bmp"
            d.FileName = String.Empty
            d.CheckPathExists = True
            d.OverwritePrompt = True
            ' Or evaluates both sides, and the extension test is case-sensitive: "map.BMP" gives
            ' ".BMP", which is not equal to ".bmp", so it beeps and saves nothing, just as a
            ' cancelled dialog does.
            If d.ShowDialog <> Windows.Forms.DialogResult.OK Or IO.Path.GetExtension(d.FileName) <> ".bmp" Then
                Beep()
                Exit Sub
            End If
            ' File.Copy without an overwrite flag throws when the target exists, so an existing
            ' file is deleted first; OverwritePrompt has already had the user confirm this.
            If System.IO.File.Exists(d.FileName) Then
                System.IO.File.Delete(d.FileName)
            End If
            System.IO.File.Copy(sBuf, d.FileName)
        End If
        End Using

    End Sub

    Private Sub btZoomAll_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles btZoomAll.Click

        Me.AxImageViewer1.ZoomAll()

    End Sub

    Private Sub btZoomIn_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles btZoomIn.Click

        Me.AxImageViewer1.ZoomIn()

    End Sub

    Private Sub btZoomOut_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles btZoomOut.Click

        Me.AxImageViewer1.ZoomOut()

    End Sub

    Private Sub btZoomBack_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles btZoomBack.Click

        ' The viewer keeps a zoom history; when there is nothing to step back to, the click only
        ' beeps.
        If Me.AxImageViewer1.ZoomPreviousIsAvailable = True Then
            Me.AxImageViewer1.ZoomPrevious()
        Else
            Beep()

        End If

    End Sub

    Private Sub btZoomNext_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles btZoomNext.Click

        ' Same as Back, but steps forward through the viewer's zoom history.
        If Me.AxImageViewer1.ZoomNextIsAvailable = True Then
            Me.AxImageViewer1.ZoomNext()
        Else
            Beep()

        End If

    End Sub

    Private Sub btZoomRect_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles btZoomRect.Click

        ' Every mode handler clears the other three checks before checking its own button, so
        ' exactly one mode button stays checked and it matches the viewer's interact mode.
        Me.btZoomPan.Checked = False
        Me.btZoomInOut.Checked = False
        Me.btZoomDinamic.Checked = False
        Me.btZoomRect.Checked = True

        Me.AxImageViewer1.SetInteractMode(InteractModeValue.imvwIMODE_ZOOM_WINDOW)

    End Sub

    Private Sub btZoomDinamic_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles btZoomDinamic.Click

        Me.btZoomPan.Checked = False
        Me.btZoomInOut.Checked = False
        Me.btZoomRect.Checked = False
        Me.btZoomDinamic.Checked = True

        Me.AxImageViewer1.SetInteractMode(InteractModeValue.imvwIMODE_ZOOMABLE)

    End Sub

    Private Sub btZoomPan_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles btZoomPan.Click

        Me.btZoomInOut.Checked = False
        Me.btZoomDinamic.Checked = False
        Me.btZoomRect.Checked = False
        Me.btZoomPan.Checked = True

        Me.AxImageViewer1.SetInteractMode(InteractModeValue.imvwIMODE_PANABLE)

    End Sub

    Private Sub btZoomInOut_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles btZoomInOut.Click

        Me.btZoomDinamic.Checked = False
        Me.btZoomPan.Checked = False
        Me.btZoomRect.Checked = False
        Me.btZoomInOut.Checked = True

        Me.AxImageViewer1.SetInteractMode(InteractModeValue.imvwIMODE_ZOOM_INOUT)

    End Sub

    ''' <summary>
    ''' Returns False and hides the form when the path is empty or the file does not exist; in that
    ''' case the viewer image and Tag keep whatever they held before.
    ''' </summary>
    Public Function LoadImage(ByVal anImagePath As String, ByVal aClasse As Object) As Boolean

        LoadImage = False
        'Test imagePath
        If anImagePath = String.Empty Then
            Beep()
            Me.Hide()
            Exit Function
        End If

        If System.IO.File.Exists(anImagePath) = False Then
            Beep()
            Me.Hide()
            Exit Function
        End If

        Me.AxImageViewer1.ImageLoad(anImagePath)
        ' btSave casts Tag to VelmelinClasses, so whatever is passed here decides whether saving
        ' works.
        Me.Tag = aClasse
        ' Each new image resets the viewer to zoom-window mode, and the next four lines set the
        ' button checks to match it.
        Me.AxImageViewer1.SetInteractMode(InteractModeValue.imvwIMODE_ZOOM_WINDOW)
        Me.btZoomPan.Checked = False
        Me.btZoomInOut.Checked = False
        Me.btZoomDinamic.Checked = False
        Me.btZoomRect.Checked = True
        LoadImage = True

    End Function

    Private Sub AxImageViewer1_CoordinateChanged _
        (ByVal sender As System.Object, _
        ByVal e As AxIMAGEVIEWERLib._DImageViewerEvents_CoordinateChangedEvent) _
        Handles AxImageViewer1.CoordinateChanged

        ' Both history buttons are re-enabled or disabled from the viewer's availability flags
        ' after every coordinate change, which keeps them in step with zooms made by mouse as well
        ' as from the toolbar.
        Me.btZoomBack.Enabled = Me.AxImageViewer1.ZoomPreviousIsAvailable
        Me.btZoomNext.Enabled = Me.AxImageViewer1.ZoomNextIsAvailable

    End Sub
End Class
