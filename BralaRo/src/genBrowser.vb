''' <summary>
''' Halts any pending WebBrowser1 navigation when the form starts closing.
''' </summary>
Public Class genBrowser
    Private Sub genBrowser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        WebBrowser1.Stop()
    End Sub
End Class
