' Edits a plain-text file whose path is stored in RichTextEdit.Tag, and tracks unsaved edits in
' TestoChanged, which the text-change handler sets and loading or saving clears. Saving writes the
' file, then passes the three '#'-separated parts of the form's own Tag to MainInterface.ShowHelp
' and refreshes the HTML viewer. Load and close send owner set and reset commands with this
' window's handle.
Imports System.Windows.Forms
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS

Public Class genEditTxt

    Private TestoChanged As Boolean

    Public Sub LoadFile()
        Me.RichTextEdit.Clear()
        Me.RichTextEdit.LoadFile(Me.RichTextEdit.Tag, RichTextBoxStreamType.PlainText)
        ' Clearing and loading both raise TextChanged, so the flag is reset only after the file is
        ' in.
        TestoChanged = False
    End Sub

    Public Sub SaveFile()
        ' Me.Tag must hold at least three '#'-separated parts, for example "a#b#c", or
        ' FileSplit(2) throws.
        Dim FileSplit As Array = Split(Me.Tag, "#")
        Me.RichTextEdit.SaveFile(Me.RichTextEdit.Tag, RichTextBoxStreamType.PlainText)
        With MainForm
            MainInterface.ShowHelp(.WebBrowserActions, "", FileSplit(0), FileSplit(1), FileSplit(2))
        End With
        genShowHtml.WebBrowserHtml.Refresh()
    End Sub


    Private Sub Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset.Click
        LoadFile()
    End Sub

    Private Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save.Click
        SaveFile()
        TestoChanged = False
    End Sub

    Private Sub genEditTxt_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & Me.Handle.ToString)
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub genEditTxt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Yes saves before closing, No closes and discards the edits, and Cancel keeps the form
        ' open.
        If TestoChanged = True Then
            Select Case MsgBox(My.Resources.InfoSaveChanges, MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes
                    SaveFile()
                Case MsgBoxResult.No
                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    Private Sub RichTextEdit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextEdit.TextChanged
        TestoChanged = True
    End Sub

    Private Sub genEditTxt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & Me.Handle.ToString)
        Me.Icon = Settings.AppIcon
        Save.Text = My.Resources.ToolEditTxtSave
        Reset.Text = My.Resources.ToolEditTxtReload
    End Sub
End Class
