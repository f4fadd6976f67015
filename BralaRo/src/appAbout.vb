Imports BralaRo.GeoVIS.DichiarazioniGeoVIS

Public Class appAbout

    Dim ElapsedTime As Long = 0
    ''' <summary>
    ''' Set by a click anywhere on the form, but read only after scrolling ends, so a click during
    ''' the scroll is held until then.
    ''' </summary>
    Dim Restart As Boolean = False
    Dim OpacityOffset As Double = 0.01
    Dim CopyrightOffset As Long = -2

    Private Sub appAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Restart = True
    End Sub

    Private Sub appAbout_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Undoes the GOOGLE_SET_OWNER sent in Load, using the same window handle.
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Me.Handle.ToString)
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub appAbout_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stopping the timer here keeps ticks from moving labels or changing opacity after the
        ' form closes.
        Timer1.Stop()
    End Sub

    Private Sub appAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Me.Handle.ToString)
        Me.Icon = Settings.AppIcon

        Versione.Text = "Version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
        Data.Text = "Application date " & Format(System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".exe"), "dd/MM/yy")

        Anno.Text = "© " & My.Application.Info.Copyright.Substring(My.Application.Info.Copyright.Length - 9)
        Dim FileName As String = My.Application.Info.DirectoryPath & "\..\Engine\TNxedit.ocx"
        If System.IO.File.Exists(FileName) Then
            DataXedit.Text = "Engine date " & Format(System.IO.File.GetLastWriteTime(FileName), "dd/MM/yy")
        Else
            DataXedit.Text = "Engine date UNKNOWN"
        End If
        Me.Text = Settings.AppName & " - " & Settings.AppTitle
        ' Replaces the icon set earlier in this method.
        Me.Icon = BralaRo.GeoVIS.Settings.AppIcon

        Anno.Top = 216
        Label1.Text = Settings.AppTitle
        Label2.Text = Settings.AppDescription
        Label2.Top = 0
        ' The credits start just below the panel's bottom edge, so they scroll into view from
        ' below.
        lblThanks.Top = Panel1.Height
        ' lblTitoli and lblNomi share the same top, so they scroll side by side as two columns.
        lblTitoli.Top = lblThanks.Top + lblThanks.Height
        lblNomi.Top = lblThanks.Top + lblThanks.Height
        Timer1.Interval = 50
        Timer1.Start()
        ElapsedTime = 0
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ElapsedTime = ElapsedTime + Timer1.Interval
        ' Scrolling runs until lblNomi reaches the panel top. It starts at 105 + 110 = 215 px, so
        ' at 1 px per 50 ms tick it takes about 10.75 s.
        If lblNomi.Top > 0 Then
            Label2.Top = Label2.Top - 1
            lblThanks.Top = lblThanks.Top - 1
            lblTitoli.Top = lblTitoli.Top - 1
            lblNomi.Top = lblNomi.Top - 1
        ElseIf Restart Then
            Label2.Top = 0
            lblThanks.Top = Panel1.Height
            lblTitoli.Top = lblThanks.Top + lblThanks.Height
            lblNomi.Top = lblThanks.Top + lblThanks.Height
            ElapsedTime = 0
            Restart = False
        ElseIf ElapsedTime > 25000 Then
            Label2.Top = 0
            lblThanks.Top = Panel1.Height
            lblTitoli.Top = lblThanks.Top + lblThanks.Height
            lblNomi.Top = lblThanks.Top + lblThanks.Height
            ElapsedTime = 0
        End If
        ' Opacity swings between 0.7 and 1.0 in 0.01 steps, about 1.5 s each way.
        If Me.Opacity > 0.99 Then
            OpacityOffset = -0.01
        ElseIf Me.Opacity < 0.7 Then
            OpacityOffset = 0.01
        End If
        Me.Opacity = Me.Opacity + OpacityOffset
    End Sub

End Class
