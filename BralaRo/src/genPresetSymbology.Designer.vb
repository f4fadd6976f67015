<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class genPresetSymbology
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(genPresetSymbology))
        Me.btClose = New System.Windows.Forms.Button()
        Me.lblSymbology = New System.Windows.Forms.Label()
        Me.lblOverSymbology = New System.Windows.Forms.Label()
        Me.btNewPreset = New System.Windows.Forms.Button()
        Me.btDelPreset = New System.Windows.Forms.Button()
        Me.btNewOverPreset = New System.Windows.Forms.Button()
        Me.btDelOverPreset = New System.Windows.Forms.Button()
        Me.btApplyPreset = New System.Windows.Forms.Button()
        Me.btApplyOverPreset = New System.Windows.Forms.Button()
        Me.chkSetDefault = New System.Windows.Forms.CheckBox()
        Me.tvSymbology = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tvSymbologyOver = New System.Windows.Forms.TreeView()
        Me.chkUseAdditionalSymbology = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btClose
        '
        Me.btClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btClose.Location = New System.Drawing.Point(345, 304)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(104, 25)
        Me.btClose.TabIndex = 9
        Me.btClose.Text = "btClose"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'lblSymbology
        '
        Me.lblSymbology.AutoSize = True
        Me.lblSymbology.Location = New System.Drawing.Point(2, 2)
        Me.lblSymbology.Name = "lblSymbology"
        Me.lblSymbology.Size = New System.Drawing.Size(39, 13)
        Me.lblSymbology.TabIndex = 11
        Me.lblSymbology.Text = "Label1"
        '
        'lblOverSymbology
        '
        Me.lblOverSymbology.AutoSize = True
        Me.lblOverSymbology.Location = New System.Drawing.Point(227, 2)
        Me.lblOverSymbology.Name = "lblOverSymbology"
        Me.lblOverSymbology.Size = New System.Drawing.Size(39, 13)
        Me.lblOverSymbology.TabIndex = 12
        Me.lblOverSymbology.Text = "Label1"
        '
        'btNewPreset
        '
        Me.btNewPreset.Location = New System.Drawing.Point(5, 236)
        Me.btNewPreset.Name = "btNewPreset"
        Me.btNewPreset.Size = New System.Drawing.Size(106, 38)
        Me.btNewPreset.TabIndex = 14
        Me.btNewPreset.Text = "btNewPreset"
        Me.btNewPreset.UseVisualStyleBackColor = True
        '
        'btDelPreset
        '
        Me.btDelPreset.Location = New System.Drawing.Point(117, 236)
        Me.btDelPreset.Name = "btDelPreset"
        Me.btDelPreset.Size = New System.Drawing.Size(46, 38)
        Me.btDelPreset.TabIndex = 15
        Me.btDelPreset.Text = "btDelPreset"
        Me.btDelPreset.UseVisualStyleBackColor = True
        '
        'btNewOverPreset
        '
        Me.btNewOverPreset.Location = New System.Drawing.Point(235, 236)
        Me.btNewOverPreset.Name = "btNewOverPreset"
        Me.btNewOverPreset.Size = New System.Drawing.Size(106, 38)
        Me.btNewOverPreset.TabIndex = 16
        Me.btNewOverPreset.Text = "btNewOverPreset"
        Me.btNewOverPreset.UseVisualStyleBackColor = True
        '
        'btDelOverPreset
        '
        Me.btDelOverPreset.Location = New System.Drawing.Point(345, 236)
        Me.btDelOverPreset.Name = "btDelOverPreset"
        Me.btDelOverPreset.Size = New System.Drawing.Size(46, 38)
        Me.btDelOverPreset.TabIndex = 17
        Me.btDelOverPreset.Text = "btDelOverPreset"
        Me.btDelOverPreset.UseVisualStyleBackColor = True
        '
        'btApplyPreset
        '
        Me.btApplyPreset.Location = New System.Drawing.Point(169, 236)
        Me.btApplyPreset.Name = "btApplyPreset"
        Me.btApplyPreset.Size = New System.Drawing.Size(50, 38)
        Me.btApplyPreset.TabIndex = 18
        Me.btApplyPreset.Text = "btApplyPreset"
        Me.btApplyPreset.UseVisualStyleBackColor = True
        '
        'btApplyOverPreset
        '
        Me.btApplyOverPreset.Location = New System.Drawing.Point(399, 236)
        Me.btApplyOverPreset.Name = "btApplyOverPreset"
        Me.btApplyOverPreset.Size = New System.Drawing.Size(50, 38)
        Me.btApplyOverPreset.TabIndex = 19
        Me.btApplyOverPreset.Text = "btApplyOverPreset"
        Me.btApplyOverPreset.UseVisualStyleBackColor = True
        '
        'chkSetDefault
        '
        Me.chkSetDefault.Location = New System.Drawing.Point(5, 280)
        Me.chkSetDefault.Name = "chkSetDefault"
        Me.chkSetDefault.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkSetDefault.Size = New System.Drawing.Size(214, 23)
        Me.chkSetDefault.TabIndex = 20
        Me.chkSetDefault.Text = "chkSetDefault"
        Me.chkSetDefault.UseVisualStyleBackColor = True
        Me.chkSetDefault.Visible = False
        '
        'tvSymbology
        '
        Me.tvSymbology.ImageIndex = 0
        Me.tvSymbology.ImageList = Me.ImageList1
        Me.tvSymbology.Location = New System.Drawing.Point(5, 18)
        Me.tvSymbology.Name = "tvSymbology"
        Me.tvSymbology.SelectedImageIndex = 0
        Me.tvSymbology.Size = New System.Drawing.Size(214, 212)
        Me.tvSymbology.TabIndex = 21
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "MCMLsymbology.bmp")
        Me.ImageList1.Images.SetKeyName(1, "MCMLsymbStrokedDefault.bmp")
        Me.ImageList1.Images.SetKeyName(2, "MCMLsymbFilledUnique.bmp")
        Me.ImageList1.Images.SetKeyName(3, "MCMLsymbFilledRamp.bmp")
        Me.ImageList1.Images.SetKeyName(4, "MCMLsymbVELMELIN.bmp")
        Me.ImageList1.Images.SetKeyName(5, "MCMLsymbologyDefault.bmp")
        Me.ImageList1.Images.SetKeyName(6, "MCMLsymbologyUser.bmp")
        Me.ImageList1.Images.SetKeyName(7, "MCMLsymbAdditional.bmp")
        Me.ImageList1.Images.SetKeyName(8, "MCMLsymbPresets.bmp")
        '
        'tvSymbologyOver
        '
        Me.tvSymbologyOver.ImageIndex = 0
        Me.tvSymbologyOver.ImageList = Me.ImageList1
        Me.tvSymbologyOver.Location = New System.Drawing.Point(235, 18)
        Me.tvSymbologyOver.Name = "tvSymbologyOver"
        Me.tvSymbologyOver.SelectedImageIndex = 0
        Me.tvSymbologyOver.Size = New System.Drawing.Size(214, 212)
        Me.tvSymbologyOver.TabIndex = 22
        '
        'chkUseAdditionalSymbology
        '
        Me.chkUseAdditionalSymbology.Location = New System.Drawing.Point(235, 280)
        Me.chkUseAdditionalSymbology.Name = "chkUseAdditionalSymbology"
        Me.chkUseAdditionalSymbology.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkUseAdditionalSymbology.Size = New System.Drawing.Size(214, 23)
        Me.chkUseAdditionalSymbology.TabIndex = 23
        Me.chkUseAdditionalSymbology.Text = "chkUseAdditionalSymbology"
        Me.chkUseAdditionalSymbology.UseVisualStyleBackColor = True
        '
        'genPresetSymbology
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btClose
        Me.ClientSize = New System.Drawing.Size(454, 333)
        Me.Controls.Add(Me.chkUseAdditionalSymbology)
        Me.Controls.Add(Me.tvSymbologyOver)
        Me.Controls.Add(Me.tvSymbology)
        Me.Controls.Add(Me.chkSetDefault)
        Me.Controls.Add(Me.btApplyOverPreset)
        Me.Controls.Add(Me.btApplyPreset)
        Me.Controls.Add(Me.btDelOverPreset)
        Me.Controls.Add(Me.btNewOverPreset)
        Me.Controls.Add(Me.btDelPreset)
        Me.Controls.Add(Me.btNewPreset)
        Me.Controls.Add(Me.lblOverSymbology)
        Me.Controls.Add(Me.lblSymbology)
        Me.Controls.Add(Me.btClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "genPresetSymbology"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "genPresetSymbology"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents lblSymbology As System.Windows.Forms.Label
    Friend WithEvents lblOverSymbology As System.Windows.Forms.Label
    Friend WithEvents btNewPreset As System.Windows.Forms.Button
    Friend WithEvents btDelPreset As System.Windows.Forms.Button
    Friend WithEvents btNewOverPreset As System.Windows.Forms.Button
    Friend WithEvents btDelOverPreset As System.Windows.Forms.Button
    Friend WithEvents btApplyPreset As System.Windows.Forms.Button
    Friend WithEvents btApplyOverPreset As System.Windows.Forms.Button
    Friend WithEvents chkSetDefault As System.Windows.Forms.CheckBox
    Friend WithEvents tvSymbology As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tvSymbologyOver As System.Windows.Forms.TreeView
    Friend WithEvents chkUseAdditionalSymbology As System.Windows.Forms.CheckBox
End Class
