<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class genSelectTheme
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"A", "AA"}, -1)
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("B")
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("C")
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("D")
        Me.PanelBaseLayer = New System.Windows.Forms.Panel
        Me.listThemes = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.radioExtra = New System.Windows.Forms.RadioButton
        Me.radioSamples = New System.Windows.Forms.RadioButton
        Me.radioMain = New System.Windows.Forms.RadioButton
        Me.btOK = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.PanelBaseLayer.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBaseLayer
        '
        Me.PanelBaseLayer.Controls.Add(Me.listThemes)
        Me.PanelBaseLayer.Controls.Add(Me.radioExtra)
        Me.PanelBaseLayer.Controls.Add(Me.radioSamples)
        Me.PanelBaseLayer.Controls.Add(Me.radioMain)
        Me.PanelBaseLayer.Location = New System.Drawing.Point(3, 3)
        Me.PanelBaseLayer.Name = "PanelBaseLayer"
        Me.PanelBaseLayer.Size = New System.Drawing.Size(262, 89)
        Me.PanelBaseLayer.TabIndex = 1
        '
        'listThemes
        '
        Me.listThemes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.listThemes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.listThemes.FullRowSelect = True
        Me.listThemes.GridLines = True
        Me.listThemes.HideSelection = False
        ListViewItem6.StateImageIndex = 0
        ListViewItem7.StateImageIndex = 0
        ListViewItem8.StateImageIndex = 0
        ListViewItem9.StateImageIndex = 0
        Me.listThemes.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9})
        Me.listThemes.Location = New System.Drawing.Point(3, 3)
        Me.listThemes.MultiSelect = False
        Me.listThemes.Name = "listThemes"
        Me.listThemes.Size = New System.Drawing.Size(256, 83)
        Me.listThemes.TabIndex = 4
        Me.listThemes.UseCompatibleStateImageBehavior = False
        Me.listThemes.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 115
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 158
        '
        'radioExtra
        '
        Me.radioExtra.AutoSize = True
        Me.radioExtra.Location = New System.Drawing.Point(13, 59)
        Me.radioExtra.Name = "radioExtra"
        Me.radioExtra.Size = New System.Drawing.Size(90, 17)
        Me.radioExtra.TabIndex = 3
        Me.radioExtra.Text = "RadioButton3"
        Me.radioExtra.UseVisualStyleBackColor = True
        '
        'radioSamples
        '
        Me.radioSamples.AutoSize = True
        Me.radioSamples.Location = New System.Drawing.Point(13, 36)
        Me.radioSamples.Name = "radioSamples"
        Me.radioSamples.Size = New System.Drawing.Size(90, 17)
        Me.radioSamples.TabIndex = 2
        Me.radioSamples.Text = "RadioButton2"
        Me.radioSamples.UseVisualStyleBackColor = True
        '
        'radioMain
        '
        Me.radioMain.AutoSize = True
        Me.radioMain.Location = New System.Drawing.Point(13, 13)
        Me.radioMain.Name = "radioMain"
        Me.radioMain.Size = New System.Drawing.Size(90, 17)
        Me.radioMain.TabIndex = 1
        Me.radioMain.Text = "RadioButton1"
        Me.radioMain.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(16, 109)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(114, 25)
        Me.btOK.TabIndex = 2
        Me.btOK.Text = "btOK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(136, 109)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(114, 25)
        Me.btCancel.TabIndex = 3
        Me.btCancel.Text = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'madReferenceManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(270, 151)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.PanelBaseLayer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "madReferenceManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.PanelBaseLayer.ResumeLayout(False)
        Me.PanelBaseLayer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBaseLayer As System.Windows.Forms.Panel
    Friend WithEvents radioExtra As System.Windows.Forms.RadioButton
    Friend WithEvents radioSamples As System.Windows.Forms.RadioButton
    Friend WithEvents radioMain As System.Windows.Forms.RadioButton
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents listThemes As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
End Class
