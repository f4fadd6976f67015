''' <summary>
''' A dialog that collects settings for building a project from a folder: a project file name picked
''' in a save dialog, a legend type (with a legend database file when Custom is chosen), and the
''' shapefiles and raster files found in the directory in txtDir. On load it registers its window
''' handle as owner through TNLexecute and labels its controls from resources. On close it resets
''' that owner and refreshes the main viewer. Changes to the name, the legend radio buttons or the
''' legend file all go through EnableProjectByFolder, which decides whether Open is enabled. Open
''' and Cancel only hide the form, so neither one raises FormClosed.
''' </summary>
Public Class madProjectByFolder

    ''' <summary>
    ''' Re-entry guard. EnableProjectByFolder can clear txtName, which raises TextChanged and calls
    ''' it again; the flag makes that nested call return at once.
    ''' </summary>
    Friend ResetRunning As Boolean
    Friend SFD As New SaveFileDialog
    Friend OFD As New OpenFileDialog

    Private Sub madProjectByFolder_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Me.Handle.ToInt32)
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub madProjectByFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Me.Handle.ToInt32)
        Me.Icon = BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings.AppIcon

        lblDir.Text = My.Resources.InfoFolder
        lblName.Text = My.Resources.ButtonSaveAs
        lblSegmentation.Text = My.Resources.ThemeMadCatMainLayer
        lblLegend.Text = My.Resources.ButtonLegend
        radCustom.Text = My.Resources.InfoCustom
        radLandCover.Text = My.Resources.InfoFRAlandCover
        radLandUse.Text = My.Resources.InfoFRAlandUse
        ' Strips angle brackets from the resource text, so text written as <x> shows as x.
        radNone.Text = My.Resources.InfoNone.Replace("<", "").Replace(">", "")
        lblRaster.Text = My.Resources.InfoRaster
        lblReference.Text = My.Resources.ActionMadCatReferenceLayer
        btCancel.Text = My.Resources.ButtonCancel
        btOpen.Text = My.Resources.ButtonOpen

        ' Makes no changes unless txtDir already holds the path of an existing directory.
        ResetProjectByFolder()
    End Sub

    Private Sub btOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOpen.Click

        ' Hide keeps the instance and its control values alive.
        Me.Hide()

    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click

        Me.Hide()

    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged

        EnableProjectByFolder()

    End Sub

    Private Sub btSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaveAs.Click
        SFD.CheckPathExists = True
        SFD.CheckFileExists = False
        SFD.OverwritePrompt = True
        SFD.Filter = My.Resources.FilterGeoVisProject
        SFD.DefaultExt = "geovis"
        ' On Cancel the name is left unchanged. On OK, the assignment raises TextChanged, which
        ' re-runs validation.
        If SFD.ShowDialog = Windows.Forms.DialogResult.OK Then txtName.Text = SFD.FileName
    End Sub

    ''' <summary>
    ''' Switching between radio buttons raises CheckedChanged on both the old and the new button, so
    ''' this runs twice with the same final result.
    ''' </summary>
    Private Sub LegendTypeSetting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radNone.CheckedChanged, radLandUse.CheckedChanged, radLandCover.CheckedChanged, radCustom.CheckedChanged
        If radCustom.Checked Then
            txtLegend.Visible = True
            btLegend.Visible = True
        Else
            txtLegend.Visible = False
            btLegend.Visible = False
        End If

        EnableProjectByFolder()
    End Sub

    Private Sub btLegend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLegend.Click
        OFD.CheckFileExists = True
        OFD.Filter = My.Resources.FilterVelmelin2file
        OFD.DefaultExt = "mdb"
        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtLegend.Text = OFD.FileName
            EnableProjectByFolder()
        End If
    End Sub

    Public Sub EnableProjectByFolder()
        If ResetRunning Then Exit Sub
        ResetRunning = True

        Dim OpenEnabled As Boolean = True

        If Trim(txtName.Text) = String.Empty Then
            OpenEnabled = False
        ElseIf Not IO.Directory.Exists(IO.Path.GetDirectoryName(txtName.Text)) Then
            txtName.Text = String.Empty
            OpenEnabled = False
        End If

        ' Custom needs an existing legend file. Otherwise Open stays disabled only when no radio
        ' button is checked.
        If radCustom.Checked Then
            If Not IO.File.Exists(txtLegend.Text) Then OpenEnabled = False
        ElseIf Not (radLandCover.Checked Or radLandUse.Checked Or radNone.Checked) Then
            OpenEnabled = False
        End If

        btOpen.Enabled = OpenEnabled

        ResetRunning = False

    End Sub

    Public Sub ResetProjectByFolder()
        If Trim(txtDir.Text) = String.Empty Then Exit Sub
        If Not IO.Directory.Exists(txtDir.Text) Then Exit Sub


        ' Raises CheckedChanged, which hides the custom legend controls and re-checks Open.
        radNone.Checked = True
        cmbSegmentation.Items.Clear()
        cmbSegmentation.Text = String.Empty
        clbRaster.Items.Clear()
        clbReference.Items.Clear()

        Dim fn As String

        Dim IE As Integer = 0
        Dim IR As Integer = 0

        For Each fn In IO.Directory.GetFiles(txtDir.Text)
            ' Extensions are compared in lower case, and only the top-level files of the directory
            ' are scanned. A .shp file becomes both a segmentation choice and an unchecked
            ' reference layer. Listed raster types go into clbRaster unchecked, and all other
            ' files are skipped. Only bare file names are stored, so building a full path needs
            ' txtDir again.
            Select Case LCase(IO.Path.GetExtension(fn))
                Case ".shp"
                    cmbSegmentation.Items.Add(IO.Path.GetFileName(fn))
                    clbReference.Items.Add(IO.Path.GetFileName(fn), False)
                Case ".tif", ".jpg", ".jp2", ".bmp", ".gif", ".png", ".tni", ".bil", ".bip", ".bsq"
                    clbRaster.Items.Add(IO.Path.GetFileName(fn), False)
            End Select
        Next

    End Sub


End Class
