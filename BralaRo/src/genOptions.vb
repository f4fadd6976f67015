' Designer-side half of a partial options dialog form. It declares the form's controls: check
' boxes with their labels, track bars, a checked list box, group boxes and radio buttons. It also
' adds a public flag and default-value constants. Dispose releases the designer's component
' container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class genOptions
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' The container is disposed only on explicit disposal, not from a finalizer, and the
            ' Nothing check covers a form that never created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets methods subscribe to their events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents chkShowTooltipsRaster As System.Windows.Forms.CheckBox
    Friend WithEvents lblShowTooltipsRaster As System.Windows.Forms.Label
    Friend WithEvents chkShowTooltips As System.Windows.Forms.CheckBox
    Friend WithEvents lblShowTooltips As System.Windows.Forms.Label
    Friend WithEvents picBackColor As System.Windows.Forms.PictureBox
    Friend WithEvents lblBackColor As System.Windows.Forms.Label
    Friend WithEvents sldOutlineSelSize As System.Windows.Forms.TrackBar
    Friend WithEvents lblSelSize As System.Windows.Forms.Label
    Friend WithEvents chkListGeneral As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkShowBoundWindow As System.Windows.Forms.CheckBox
    Friend WithEvents lblShowBoundWindow As System.Windows.Forms.Label
    Friend WithEvents grpAdvancedTools As System.Windows.Forms.GroupBox
    Friend WithEvents chkVelmelinAllowSymbEditing As System.Windows.Forms.CheckBox
    Friend WithEvents lblVelmelinAllowSymbEditing As System.Windows.Forms.Label
    Friend WithEvents chkVelmelinShowWinTools As System.Windows.Forms.CheckBox
    Friend WithEvents lblVelmelinShowWinTools As System.Windows.Forms.Label
    Friend WithEvents grpWindowSyncro As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These three radio buttons share grpWindowSyncro, so Windows Forms keeps at most one checked
    ''' at a time.
    ''' </summary>
    Friend WithEvents radioSyncroNo As System.Windows.Forms.RadioButton
    Friend WithEvents radioSyncroFull As System.Windows.Forms.RadioButton
    Friend WithEvents radioSyncroCenter As System.Windows.Forms.RadioButton
    Friend WithEvents chkAllowNormalSymbEditWhenVelmelinIsSet As System.Windows.Forms.CheckBox
    Friend WithEvents lblAllowNormalSymbEditWhenVelmelinIsSet As System.Windows.Forms.Label
    Friend WithEvents sldWinAlpha As System.Windows.Forms.TrackBar
    Friend WithEvents lblWinAlpha As System.Windows.Forms.Label

    'Search for code: [GeoVIS3.2]
    Public FlagLoadingOP As Boolean
    ''' <summary>
    ''' Public constants can be read as genOptions.RubberSizeDefault without a form instance. All
    ''' the defaults are strings except the last, which is Boolean.
    ''' </summary>
    Public Const RubberSizeDefault As String = "2"
    Public Const OutlineSelSizeDefault As String = "M"
    Public Const Dot2SegSingleDefault As String = "80"
    Public Const Dot2SegMixedDefault As String = "15"
    Public Const AllowNormalSymbEditWhenVelmelinIsSetDefault As Boolean = True

End Class
