<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fraSettings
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
        Me.panelLegend = New System.Windows.Forms.Panel()
        Me.radioLandUse = New System.Windows.Forms.RadioButton()
        Me.radioLandCover = New System.Windows.Forms.RadioButton()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.cmbTime1 = New System.Windows.Forms.ComboBox()
        Me.lblTime1 = New System.Windows.Forms.Label()
        Me.lblTime2 = New System.Windows.Forms.Label()
        Me.cmbTime2 = New System.Windows.Forms.ComboBox()
        Me.panelLegend.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelLegend
        '
        Me.panelLegend.Controls.Add(Me.radioLandUse)
        Me.panelLegend.Controls.Add(Me.radioLandCover)
        Me.panelLegend.Location = New System.Drawing.Point(12, 12)
        Me.panelLegend.Name = "panelLegend"
        Me.panelLegend.Size = New System.Drawing.Size(495, 62)
        Me.panelLegend.TabIndex = 0
        '
        'radioLandUse
        '
        Me.radioLandUse.AutoSize = True
        Me.radioLandUse.Location = New System.Drawing.Point(14, 36)
        Me.radioLandUse.Name = "radioLandUse"
        Me.radioLandUse.Size = New System.Drawing.Size(91, 17)
        Me.radioLandUse.TabIndex = 1
        Me.radioLandUse.TabStop = True
        Me.radioLandUse.Text = "radioLandUse"
        Me.radioLandUse.UseVisualStyleBackColor = True
        '
        'radioLandCover
        '
        Me.radioLandCover.AutoSize = True
        Me.radioLandCover.Location = New System.Drawing.Point(14, 13)
        Me.radioLandCover.Name = "radioLandCover"
        Me.radioLandCover.Size = New System.Drawing.Size(100, 17)
        Me.radioLandCover.TabIndex = 0
        Me.radioLandCover.TabStop = True
        Me.radioLandCover.Text = "radioLandCover"
        Me.radioLandCover.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(12, 166)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(206, 25)
        Me.btCancel.TabIndex = 10
        Me.btCancel.Text = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(301, 166)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(206, 25)
        Me.btOK.TabIndex = 9
        Me.btOK.Text = "btOK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'cmbTime1
        '
        Me.cmbTime1.FormattingEnabled = True
        Me.cmbTime1.Location = New System.Drawing.Point(130, 89)
        Me.cmbTime1.Name = "cmbTime1"
        Me.cmbTime1.Size = New System.Drawing.Size(377, 21)
        Me.cmbTime1.TabIndex = 11
        '
        'lblTime1
        '
        Me.lblTime1.AutoSize = True
        Me.lblTime1.Location = New System.Drawing.Point(23, 92)
        Me.lblTime1.Name = "lblTime1"
        Me.lblTime1.Size = New System.Drawing.Size(46, 13)
        Me.lblTime1.TabIndex = 12
        Me.lblTime1.Text = "lblTime1"
        '
        'lblTime2
        '
        Me.lblTime2.AutoSize = True
        Me.lblTime2.Location = New System.Drawing.Point(23, 119)
        Me.lblTime2.Name = "lblTime2"
        Me.lblTime2.Size = New System.Drawing.Size(46, 13)
        Me.lblTime2.TabIndex = 14
        Me.lblTime2.Text = "lblTime2"
        '
        'cmbTime2
        '
        Me.cmbTime2.FormattingEnabled = True
        Me.cmbTime2.Location = New System.Drawing.Point(130, 116)
        Me.cmbTime2.Name = "cmbTime2"
        Me.cmbTime2.Size = New System.Drawing.Size(377, 21)
        Me.cmbTime2.TabIndex = 13
        '
        'fraSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(519, 203)
        Me.Controls.Add(Me.lblTime2)
        Me.Controls.Add(Me.cmbTime2)
        Me.Controls.Add(Me.lblTime1)
        Me.Controls.Add(Me.cmbTime1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.panelLegend)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "fraSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "fraSettings"
        Me.panelLegend.ResumeLayout(False)
        Me.panelLegend.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panelLegend As System.Windows.Forms.Panel
    Friend WithEvents radioLandUse As System.Windows.Forms.RadioButton
    Friend WithEvents radioLandCover As System.Windows.Forms.RadioButton
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents cmbTime1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblTime1 As System.Windows.Forms.Label
    Friend WithEvents lblTime2 As System.Windows.Forms.Label
    Friend WithEvents cmbTime2 As System.Windows.Forms.ComboBox
End Class
