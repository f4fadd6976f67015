<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class madROItype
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
        Me.panelImage = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radOutside = New System.Windows.Forms.RadioButton()
        Me.radInside = New System.Windows.Forms.RadioButton()
        Me.chkPreserveInside = New System.Windows.Forms.CheckBox()
        Me.chkPreserveOutside = New System.Windows.Forms.CheckBox()
        Me.btOk = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelImage
        '
        Me.panelImage.AutoSize = True
        Me.panelImage.BackgroundImage = Global.BralaRo.My.Resources.Resources.BitmapGestioneROI_INN
        Me.panelImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.panelImage.Location = New System.Drawing.Point(12, 117)
        Me.panelImage.Name = "panelImage"
        Me.panelImage.Size = New System.Drawing.Size(853, 368)
        Me.panelImage.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radOutside)
        Me.Panel2.Controls.Add(Me.radInside)
        Me.Panel2.Location = New System.Drawing.Point(12, 12)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(853, 51)
        Me.Panel2.TabIndex = 3
        '
        'radOutside
        '
        Me.radOutside.AutoSize = True
        Me.radOutside.Location = New System.Drawing.Point(3, 26)
        Me.radOutside.Name = "radOutside"
        Me.radOutside.Size = New System.Drawing.Size(78, 17)
        Me.radOutside.TabIndex = 5
        Me.radOutside.TabStop = True
        Me.radOutside.Text = "radOuitside"
        Me.radOutside.UseVisualStyleBackColor = True
        '
        'radInside
        '
        Me.radInside.AutoSize = True
        Me.radInside.Location = New System.Drawing.Point(3, 3)
        Me.radInside.Name = "radInside"
        Me.radInside.Size = New System.Drawing.Size(68, 17)
        Me.radInside.TabIndex = 4
        Me.radInside.TabStop = True
        Me.radInside.Text = "radInside"
        Me.radInside.UseVisualStyleBackColor = True
        '
        'chkPreserveInside
        '
        Me.chkPreserveInside.AutoSize = True
        Me.chkPreserveInside.Location = New System.Drawing.Point(15, 69)
        Me.chkPreserveInside.Name = "chkPreserveInside"
        Me.chkPreserveInside.Size = New System.Drawing.Size(114, 17)
        Me.chkPreserveInside.TabIndex = 4
        Me.chkPreserveInside.Text = "chkPreserveInside"
        Me.chkPreserveInside.UseVisualStyleBackColor = True
        '
        'chkPreserveOutside
        '
        Me.chkPreserveOutside.AutoSize = True
        Me.chkPreserveOutside.Location = New System.Drawing.Point(15, 92)
        Me.chkPreserveOutside.Name = "chkPreserveOutside"
        Me.chkPreserveOutside.Size = New System.Drawing.Size(122, 17)
        Me.chkPreserveOutside.TabIndex = 5
        Me.chkPreserveOutside.Text = "chkPreserveOutside"
        Me.chkPreserveOutside.UseVisualStyleBackColor = True
        '
        'btOk
        '
        Me.btOk.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btOk.Location = New System.Drawing.Point(485, 491)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(380, 36)
        Me.btOk.TabIndex = 11
        Me.btOk.Text = "btApply"
        Me.btOk.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btCancel.Location = New System.Drawing.Point(12, 491)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(380, 36)
        Me.btCancel.TabIndex = 12
        Me.btCancel.Text = "btDoNotApply"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'madROItype
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(875, 539)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOk)
        Me.Controls.Add(Me.chkPreserveOutside)
        Me.Controls.Add(Me.chkPreserveInside)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.panelImage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "madROItype"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "madROItype"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panelImage As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radOutside As System.Windows.Forms.RadioButton
    Friend WithEvents radInside As System.Windows.Forms.RadioButton
    Friend WithEvents chkPreserveInside As System.Windows.Forms.CheckBox
    Friend WithEvents chkPreserveOutside As System.Windows.Forms.CheckBox
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button

End Class
