Imports System.IO

Public Class appSplash


    ''' <summary>
    ''' Undoes the command sent in Load, using the same handle string.
    ''' </summary>
    Private Sub appSplash_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Me.Handle.ToString)
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub appSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim PathTnxedit As String
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Me.Handle.ToString)
        lblMessage.Text = String.Empty
        Versione.Text = "Version " & CStr(My.Application.Info.Version.Major) & "." & _
            CStr(My.Application.Info.Version.Minor) & "." & _
            CStr(My.Application.Info.Version.Revision)
        Data.Text = "Application date " & Format(File.GetLastWriteTime(My.Application.Info.DirectoryPath & _
                    "\" & My.Application.Info.AssemblyName & ".exe"), "dd/MM/yy")
        Anno.Text = My.Application.Info.Copyright
        ' The engine file is looked up in the app folder's parent; if it is missing, the label
        ' shows UNKNOWN.
        PathTnxedit = My.Application.Info.DirectoryPath & _
                    "\..\Engine\TNxedit.ocx"
        If File.Exists(PathTnxedit) Then
            DataXedit.Text = "Engine date " & Format(File.GetLastWriteTime(PathTnxedit), _
                "dd/MM/yy")
        Else
            DataXedit.Text = "Engine date UNKNOWN"
        End If
        Label2.Text = "ALVIRIA Tools are application for photo-interpretation:" & vbCr & _
                    "- GeoVIS is a vector-based editing system with" & vbCr & _
                    "  easy-to-use topological functions" & vbCr & _
                    "- MAP is a software to assess map accuracy" & vbCr & _
                    "- MAD-CAT optimizes the production of vector polygon " & vbCr & _
                    "  based maps"
    End Sub

    Public Sub Message(ByVal Stringa As String)
        ' Refresh forces an immediate repaint, so the new text shows even while the caller keeps
        ' the UI thread busy.
        lblMessage.Text = Trim(Stringa)
        lblMessage.Refresh()
        Label1.Refresh()
        Data.Refresh()
        DataXedit.Refresh()
        Versione.Refresh()
        Label2.Refresh()
        Anno.Refresh()
    End Sub

End Class
