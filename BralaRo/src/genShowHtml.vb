' A form that shows HTML pages, reports, help and single images in an embedded web browser, with
' history, print, preview and save-as buttons. On load it registers its window handle with
' MainForm.ShArcMF through a TNLexecute command and then calls LoadFile; on close it sends the
' matching reset command. LoadFile chooses a display mode from a marker embedded in the path,
' strips the marker, sizes the form relative to MainForm and shows the content. The browser's Tag
' keeps the last path, so a later call without an argument reloads it.
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS

Public Class genShowHtml

    ''' <summary>
    ''' The handle goes out as a decimal string, the same form used by the set command in Load, so
    ''' both commands name this window; the main viewer is then redrawn.
    ''' </summary>
    Private Sub genShowHtml_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CStr(Me.Handle))
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub genShowHtml_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Call WebBrowserHtml.Navigate("")
    End Sub

    Private Sub genShowHtml_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Registration runs before LoadFile, so the handle is already sent when the first page
        ' starts loading.
        Call MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CStr(Me.Handle))
        Me.Icon = Settings.AppIcon
        Save.Text = My.Resources.ButtonSave
        Print.Text = My.Resources.ButtonPrint
        Preview.Text = My.Resources.ButtonPreview
        Goback.Text = My.Resources.ToolWebBrowserGoBack
        GoForward.Text = My.Resources.ToolWebBrowserGoForward
        GoHome.Text = My.Resources.ToolWebBrowserGoIndex
        EditHtml.Text = My.Resources.ToolWebBrowserEdit
        Call LoadFile()
    End Sub

    Private Sub Goback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Goback.Click
        Call WebBrowserHtml.GoBack()
    End Sub
    Private Sub GoForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoForward.Click
        Call WebBrowserHtml.GoForward()
    End Sub
    Private Sub GoHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoHome.Click
        ' Writing an empty string blanks the page still on screen before the new navigation. The
        ' guard is needed because Document is Nothing until something has been loaded.
        If Not WebBrowserHtml.Document Is Nothing Then

            Call WebBrowserHtml.Document.Write(String.Empty)
            Call WebBrowserHtml.Refresh()
        End If

        ' The file name is appended directly, so DirHelp must already end with a path separator.
        Call WebBrowserHtml.Navigate(Settings.DirHelp & "help.htm")

    End Sub

    Private Sub WebBrowserHtml_CanGoBackChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowserHtml.CanGoBackChanged
        ' The enabled state of the history buttons comes only from these two browser events.
        Goback.Enabled = WebBrowserHtml.CanGoBack
    End Sub

    Private Sub WebBrowserHtml_CanGoForwardChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowserHtml.CanGoForwardChanged
        GoForward.Enabled = WebBrowserHtml.CanGoForward
    End Sub

    ''' <summary>
    ''' The path comes from the argument, else from Tag, else from GeoVISbrowser.htm in DirTemp. The
    ''' markers are tested in the order BROWSER, REPORT, HELP, IMAGE, ignoring case, and only the
    ''' first match is handled. For example, "%%REPORT%%C:\r.htm" leaves Tag as "C:\r.htm" and sizes
    ''' the form to 95% by 80% of MainForm.
    ''' </summary>
    Public Sub LoadFile(Optional ByVal FileHTML As String = "")
        If FileHTML = String.Empty Then
            If WebBrowserHtml.Tag <> String.Empty Then
                FileHTML = WebBrowserHtml.Tag
            Else
                FileHTML = Settings.DirTemp & "GeoVISbrowser.htm"
            End If
        End If
        FileHTML = Trim(FileHTML)
        ' Tag is stored before any marker is removed. Each branch except IMAGE overwrites it with
        ' the stripped path, so in the IMAGE case the marker stays in Tag.
        WebBrowserHtml.Tag = FileHTML

        If FileHTML <> String.Empty Then
            If InStr(FileHTML, "%%BROWSER%%", CompareMethod.Text) > 0 Then
                FileHTML = Replace(FileHTML, "%%BROWSER%%", "")
                WebBrowserHtml.Tag = FileHTML
                EditHtml.Visible = False
                GoHome.Visible = False
                Text = Settings.AppName & " - " & FileHTML

                ' The browser mode uses a fixed position and a size 200 pixels smaller than
                ' MainForm in each direction, for example 1000x700 for a 1200x900 main window.
                Me.Location = New Point(150, 150)
                Me.Size = New System.Drawing.Size(MainForm.Width - 200, MainForm.Height - 200)
                Me.WindowState = FormWindowState.Normal

                If Not WebBrowserHtml.Document Is Nothing Then

                    Call WebBrowserHtml.Document.Write(String.Empty)
                    Call WebBrowserHtml.Refresh()
                End If

                Call WebBrowserHtml.Navigate(FileHTML)
                Call WebBrowserHtml.Refresh()
                Return

            ElseIf InStr(FileHTML, "%%REPORT%%", CompareMethod.Text) > 0 Then
                FileHTML = Replace(FileHTML, "%%REPORT%%", "")
                WebBrowserHtml.Tag = FileHTML
                EditHtml.Visible = False
                GoHome.Visible = False
                Text = Settings.AppName & " - " & My.Resources.InfoReportChangeTrajectories
                ' The Double products are converted to Integer with VB rounding, for example 1000
                ' * 0.95 = 950.
                Me.Size = New System.Drawing.Size(MainForm.Width * 0.95, MainForm.Height * 0.8)
                Me.WindowState = FormWindowState.Normal


                If Not WebBrowserHtml.Document Is Nothing Then

                    Call WebBrowserHtml.Document.Write(String.Empty)
                    Call WebBrowserHtml.Refresh()
                End If
                Call WebBrowserHtml.Navigate(FileHTML)
                Call WebBrowserHtml.Refresh()

                Return

            ElseIf InStr(FileHTML, "%%HELP%%", CompareMethod.Text) > 0 Then
                FileHTML = Replace(FileHTML, "%%HELP%%", "")
                WebBrowserHtml.Tag = FileHTML
                EditHtml.Visible = False
                GoHome.Visible = False
                Save.Visible = False
                EditHtml.Visible = False
                Text = Settings.AppName
                Me.Size = New System.Drawing.Size(MainForm.Width * 0.7, MainForm.Height * 0.7)
                Me.WindowState = FormWindowState.Normal


                If Not WebBrowserHtml.Document Is Nothing Then

                    Call WebBrowserHtml.Document.Write(String.Empty)
                    Call WebBrowserHtml.Refresh()
                End If
                Call WebBrowserHtml.Navigate(FileHTML)
                Call WebBrowserHtml.Refresh()

                Return
            ElseIf InStr(FileHTML, "%%IMAGE%%", CompareMethod.Text) > 0 Then
                FileHTML = Replace(FileHTML, "%%IMAGE%%", "")
                EditHtml.Visible = False
                GoHome.Visible = False
                Save.Visible = False
                EditHtml.Visible = False
                Text = Settings.AppName
                Me.Size = New System.Drawing.Size(MainForm.Width * 0.7, MainForm.Height * 0.7)
                Me.WindowState = FormWindowState.Normal
                Me.StartPosition = FormStartPosition.CenterParent
                Call WebBrowserHtml.InitializeLifetimeService()
                ' Setting DocumentText creates an empty document, so the Write below has a target
                ' even on first use.
                If WebBrowserHtml.Document Is Nothing Then
                    WebBrowserHtml.DocumentText = ""
                End If
                ' The image path is inserted unchanged inside single quotes in an img tag scaled
                ' to 90% width; nothing is navigated.
                Call WebBrowserHtml.Document.Write("<center><img src='" & FileHTML & "' width='90%'>")
                Call WebBrowserHtml.Refresh()
                Return
            End If
        End If

        ' This point is reached when the path is empty or carries no marker: editing and home are
        ' offered, save is hidden, and the form takes half of MainForm's size.
        Text = Settings.AppName
        EditHtml.Visible = True
        GoHome.Visible = True
        Save.Visible = False
        EditHtml.Visible = True
        Me.Size = New System.Drawing.Size(MainForm.Width * 0.5, MainForm.Height * 0.5)
        Me.WindowState = FormWindowState.Normal
        Me.StartPosition = FormStartPosition.CenterParent
        If Not WebBrowserHtml.Document Is Nothing Then

            Call WebBrowserHtml.Document.Write(String.Empty)
            Call WebBrowserHtml.Refresh()
        End If
        Call WebBrowserHtml.Navigate(FileHTML)
        Call WebBrowserHtml.Refresh()
    End Sub

    Private Sub EditHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditHtml.Click
        ' The editor is loaded first and then shown modally, owned by MainForm.
        Call genEditTxt.LoadFile()
        Call genEditTxt.ShowDialog(MainForm)
    End Sub

    Private Sub Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print.Click
        ' Print, preview and save-as use the browser control's own dialogs on whatever document is
        ' currently displayed.
        Call WebBrowserHtml.ShowPrintDialog()
    End Sub

    Private Sub Preview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preview.Click
        Call WebBrowserHtml.ShowPrintPreviewDialog()
    End Sub

    Private Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save.Click
        Call WebBrowserHtml.ShowSaveAsDialog()
    End Sub


End Class
