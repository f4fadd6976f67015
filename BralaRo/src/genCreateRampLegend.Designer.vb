<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class genCreateRampLegend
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
        Me.lblColorFrom = New System.Windows.Forms.Label
        Me.lblColorTo = New System.Windows.Forms.Label
        Me.lblRamp = New System.Windows.Forms.Label
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        Me.lblNumberClasses = New System.Windows.Forms.Label
        Me.txtNumberClasses = New System.Windows.Forms.TextBox
        Me.txtBorderWidth = New System.Windows.Forms.TextBox
        Me.lblBorderWidth = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblColorFrom
        '
        Me.lblColorFrom.BackColor = System.Drawing.Color.Red
        Me.lblColorFrom.Location = New System.Drawing.Point(12, 9)
        Me.lblColorFrom.Name = "lblColorFrom"
        Me.lblColorFrom.Size = New System.Drawing.Size(151, 35)
        Me.lblColorFrom.TabIndex = 0
        Me.lblColorFrom.Text = "RGB : 255 255 255"
        Me.lblColorFrom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColorTo
        '
        Me.lblColorTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblColorTo.BackColor = System.Drawing.Color.Red
        Me.lblColorTo.Location = New System.Drawing.Point(175, 9)
        Me.lblColorTo.Name = "lblColorTo"
        Me.lblColorTo.Size = New System.Drawing.Size(153, 35)
        Me.lblColorTo.TabIndex = 1
        Me.lblColorTo.Text = "RGB : 255 255 255"
        Me.lblColorTo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRamp
        '
        Me.lblRamp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRamp.BackColor = System.Drawing.Color.Red
        Me.lblRamp.Location = New System.Drawing.Point(12, 53)
        Me.lblRamp.Name = "lblRamp"
        Me.lblRamp.Size = New System.Drawing.Size(316, 33)
        Me.lblRamp.TabIndex = 2
        Me.lblRamp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(178, 157)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(150, 25)
        Me.btCancel.TabIndex = 8
        Me.btCancel.Text = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(12, 157)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(151, 25)
        Me.btOK.TabIndex = 7
        Me.btOK.Text = "btOK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'lblNumberClasses
        '
        Me.lblNumberClasses.AutoSize = True
        Me.lblNumberClasses.Location = New System.Drawing.Point(12, 99)
        Me.lblNumberClasses.Name = "lblNumberClasses"
        Me.lblNumberClasses.Size = New System.Drawing.Size(39, 13)
        Me.lblNumberClasses.TabIndex = 9
        Me.lblNumberClasses.Text = "Label1"
        '
        'txtNumberClasses
        '
        Me.txtNumberClasses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumberClasses.Location = New System.Drawing.Point(175, 96)
        Me.txtNumberClasses.Name = "txtNumberClasses"
        Me.txtNumberClasses.Size = New System.Drawing.Size(153, 20)
        Me.txtNumberClasses.TabIndex = 10
        Me.txtNumberClasses.Text = "5"
        Me.txtNumberClasses.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBorderWidth
        '
        Me.txtBorderWidth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBorderWidth.Location = New System.Drawing.Point(175, 122)
        Me.txtBorderWidth.Name = "txtBorderWidth"
        Me.txtBorderWidth.Size = New System.Drawing.Size(153, 20)
        Me.txtBorderWidth.TabIndex = 12
        Me.txtBorderWidth.Text = "1"
        Me.txtBorderWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblBorderWidth
        '
        Me.lblBorderWidth.AutoSize = True
        Me.lblBorderWidth.Location = New System.Drawing.Point(12, 125)
        Me.lblBorderWidth.Name = "lblBorderWidth"
        Me.lblBorderWidth.Size = New System.Drawing.Size(39, 13)
        Me.lblBorderWidth.TabIndex = 11
        Me.lblBorderWidth.Text = "Label1"
        '
        'genCreateRampLegend
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(340, 189)
        Me.Controls.Add(Me.txtBorderWidth)
        Me.Controls.Add(Me.lblBorderWidth)
        Me.Controls.Add(Me.txtNumberClasses)
        Me.Controls.Add(Me.lblNumberClasses)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.lblRamp)
        Me.Controls.Add(Me.lblColorTo)
        Me.Controls.Add(Me.lblColorFrom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "genCreateRampLegend"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "genCreateRampLegend"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblColorFrom As System.Windows.Forms.Label
    Friend WithEvents lblColorTo As System.Windows.Forms.Label
    Friend WithEvents lblRamp As System.Windows.Forms.Label
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents lblNumberClasses As System.Windows.Forms.Label
    Friend WithEvents txtNumberClasses As System.Windows.Forms.TextBox
    Friend WithEvents txtBorderWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblBorderWidth As System.Windows.Forms.Label
End Class
