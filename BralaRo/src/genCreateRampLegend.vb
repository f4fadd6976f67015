Imports System.Drawing.Drawing2D
Imports System.Drawing.Bitmap
Imports System.Runtime.InteropServices
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Drawing.Imaging

Public Class genCreateRampLegend
    ' Declarations
    Private ColorDialog As New ColorDialog
    Private CanClose As Boolean

    Private Sub genCreateRampLegend_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        My.Forms.MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CInt(Me.Handle))
        ' Refresh the active MultiViewer
        My.Forms.MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub genCreateRampLegend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Paired with the GOOGLE_RESET_OWNER sent when the form closes.
        My.Forms.MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CInt(Me.Handle))
        Me.Icon = BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings.AppIcon
        Me.Text = My.Resources.InfoSelectColorRamp
        Me.btOK.Text = My.Resources.ButtonOK
        Me.btCancel.Text = My.Resources.ButtonCancel
        Me.lblNumberClasses.Text = My.Resources.InfoIntervalNumber
        Me.lblBorderWidth.Text = My.Resources.InfoThickness

        ' An empty Tag tells the caller nothing changed; OK sets it to "UPDATE".
        Me.Tag = ""
        CanClose = False

        ' Initialize controls' properties
        With Me.lblColorFrom
            ' Tag holds the colour as "R G B", e.g. "255 0 0" for red.
            .Tag = "" & .BackColor.R & " " & .BackColor.G & " " & .BackColor.B
            .Text = "RGB: " & .Tag
        End With

        With Me.lblColorTo
            .Tag = "" & .BackColor.R & " " & .BackColor.G & " " & .BackColor.B
            .Text = "RGB: " & .Tag
        End With

        Call DrawGradient()

        ' The starting values are kept here so OK can tell whether the user edited them.
        Me.txtNumberClasses.Tag = Me.txtNumberClasses.Text
        Me.txtBorderWidth.Tag = Me.txtBorderWidth.Text
    End Sub

    Private Sub genCreateRampLegend_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing is refused until OK or Cancel sets CanClose, so the title-bar close box does not
        ' close the dialog; the owner closing, the application exiting and Windows shutting down
        ' still close it.
        If e.CloseReason = CloseReason.FormOwnerClosing Or e.CloseReason = CloseReason.ApplicationExitCall Or _
            e.CloseReason = CloseReason.WindowsShutDown Then Return
        e.Cancel = Not CanClose
    End Sub

    ' Click event for the two labels, it pops out the color dialog
    Private Sub lblColorFrom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblColorFrom.Click, lblColorTo.Click
        ColorDialog.Color = sender.Backcolor
        If ColorDialog.ShowDialog Then
            sender.Backcolor = ColorDialog.Color
            sender.tag = "" & sender.BackColor.R & " " & sender.BackColor.G & " " & sender.BackColor.B
            sender.Text = "RGB: " & sender.tag
        End If
    End Sub

    Private Sub genCreateRampLegend_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        DrawGradient()
    End Sub

    ' Procedure for drawing gradient in the preview label
    Private Sub DrawGradient()
        ' Drawing goes straight onto the label's surface and is not kept, so the form's Paint and
        ' GotFocus handlers call this again to restore the preview.
        Dim g As Graphics = Me.lblRamp.CreateGraphics

        Dim w As Integer = Me.lblRamp.Width
        Dim h As Integer = Me.lblRamp.Height
        ' The blend runs from the top-left to the bottom-right corner, so on the 316x33 preview it
        ' changes mostly left to right.
        Dim myBrush As New LinearGradientBrush(New Point(0, 0), New Point(w, h), Me.lblColorFrom.BackColor, Me.lblColorTo.BackColor)
        g.FillRectangle(myBrush, 0, 0, w, h)
        myBrush.Dispose()
        g.Dispose()
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        ' Cancel button pressed
        Me.CanClose = True
        ' Where the button's close ran before this handler (Mono), it is asked again now.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click

        ' Return "UPDATE" if one or more parameters have been changed
        If Me.lblColorTo.Tag <> Me.lblColorTo.Text Or Me.lblColorFrom.Tag <> Me.lblColorFrom.Text Or Me.txtNumberClasses.Tag <> Me.txtNumberClasses.Text Or Me.txtBorderWidth.Tag <> Me.txtBorderWidth.Text Then
            Me.Tag = "UPDATE"
        End If

        ' Returns the selected options
        Me.CanClose = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub


    ' This ensures that the number of classes is greater than 0
    Private Sub txtNumberClasses_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumberClasses.TextChanged
        ' Writing Text raises TextChanged again; the second pass finds a valid whole number and
        ' leaves it as it is.
        If Not IsNumeric(Me.txtNumberClasses.Text) OrElse CDbl(Me.txtNumberClasses.Text) < 1 OrElse CDbl(Me.txtNumberClasses.Text) > Integer.MaxValue Then
            Me.txtNumberClasses.Text = "1"
        Else
            ' CInt rounds to the nearest whole number and halves to even, so "3.6" becomes "4" and
            ' "2.5" becomes "2".
            Me.txtNumberClasses.Text = CInt(Me.txtNumberClasses.Text)
        End If
    End Sub

    ' This ensures that the border width is not negative
    Private Sub txtBorderWidth_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBorderWidth.TextChanged
        If Not IsNumeric(Me.txtBorderWidth.Text) OrElse CDbl(Me.txtBorderWidth.Text) < 0 OrElse CDbl(Me.txtBorderWidth.Text) > Integer.MaxValue Then
            Me.txtBorderWidth.Text = "0"
        Else
            Me.txtBorderWidth.Text = CInt(Me.txtBorderWidth.Text)
        End If
    End Sub

    Private Sub genCreateRampLegend_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        DrawGradient()
    End Sub
End Class
