<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class madProjectByFolder
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDir = New System.Windows.Forms.Label
        Me.txtDir = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.btSaveAs = New System.Windows.Forms.Button
        Me.lblSegmentation = New System.Windows.Forms.Label
        Me.cmbSegmentation = New System.Windows.Forms.ComboBox
        Me.clbRaster = New System.Windows.Forms.CheckedListBox
        Me.lblLegend = New System.Windows.Forms.Label
        Me.radCustom = New System.Windows.Forms.RadioButton
        Me.radLandCover = New System.Windows.Forms.RadioButton
        Me.radLandUse = New System.Windows.Forms.RadioButton
        Me.btLegend = New System.Windows.Forms.Button
        Me.txtLegend = New System.Windows.Forms.TextBox
        Me.lblRaster = New System.Windows.Forms.Label
        Me.lblReference = New System.Windows.Forms.Label
        Me.clbReference = New System.Windows.Forms.CheckedListBox
        Me.btOpen = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.radNone = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'lblDir
        '
        Me.lblDir.AutoSize = True
        Me.lblDir.Location = New System.Drawing.Point(12, 9)
        Me.lblDir.Name = "lblDir"
        Me.lblDir.Size = New System.Drawing.Size(30, 13)
        Me.lblDir.TabIndex = 0
        Me.lblDir.Text = "lblDir"
        '
        'txtDir
        '
        Me.txtDir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDir.Location = New System.Drawing.Point(109, 6)
        Me.txtDir.Name = "txtDir"
        Me.txtDir.ReadOnly = True
        Me.txtDir.Size = New System.Drawing.Size(484, 20)
        Me.txtDir.TabIndex = 1
        Me.txtDir.Text = "txtDir"
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(109, 57)
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(432, 20)
        Me.txtName.TabIndex = 3
        Me.txtName.Text = "txtName"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(12, 60)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(45, 13)
        Me.lblName.TabIndex = 2
        Me.lblName.Text = "lblName"
        '
        'btSaveAs
        '
        Me.btSaveAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSaveAs.Location = New System.Drawing.Point(547, 57)
        Me.btSaveAs.Name = "btSaveAs"
        Me.btSaveAs.Size = New System.Drawing.Size(46, 20)
        Me.btSaveAs.TabIndex = 4
        Me.btSaveAs.Text = ". . ."
        Me.btSaveAs.UseVisualStyleBackColor = True
        '
        'lblSegmentation
        '
        Me.lblSegmentation.AutoSize = True
        Me.lblSegmentation.Location = New System.Drawing.Point(12, 86)
        Me.lblSegmentation.Name = "lblSegmentation"
        Me.lblSegmentation.Size = New System.Drawing.Size(82, 13)
        Me.lblSegmentation.TabIndex = 5
        Me.lblSegmentation.Text = "lblSegmentation"
        '
        'cmbSegmentation
        '
        Me.cmbSegmentation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSegmentation.FormattingEnabled = True
        Me.cmbSegmentation.Location = New System.Drawing.Point(109, 83)
        Me.cmbSegmentation.Name = "cmbSegmentation"
        Me.cmbSegmentation.Size = New System.Drawing.Size(484, 21)
        Me.cmbSegmentation.TabIndex = 6
        '
        'clbRaster
        '
        Me.clbRaster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbRaster.FormattingEnabled = True
        Me.clbRaster.Location = New System.Drawing.Point(109, 176)
        Me.clbRaster.Name = "clbRaster"
        Me.clbRaster.Size = New System.Drawing.Size(484, 79)
        Me.clbRaster.TabIndex = 9
        '
        'lblLegend
        '
        Me.lblLegend.AutoSize = True
        Me.lblLegend.Location = New System.Drawing.Point(12, 114)
        Me.lblLegend.Name = "lblLegend"
        Me.lblLegend.Size = New System.Drawing.Size(53, 13)
        Me.lblLegend.TabIndex = 10
        Me.lblLegend.Text = "lblLegend"
        '
        'radCustom
        '
        Me.radCustom.AutoSize = True
        Me.radCustom.Location = New System.Drawing.Point(109, 112)
        Me.radCustom.Name = "radCustom"
        Me.radCustom.Size = New System.Drawing.Size(75, 17)
        Me.radCustom.TabIndex = 11
        Me.radCustom.Text = "radCustom"
        Me.radCustom.UseVisualStyleBackColor = True
        '
        'radLandCover
        '
        Me.radLandCover.AutoSize = True
        Me.radLandCover.Location = New System.Drawing.Point(242, 112)
        Me.radLandCover.Name = "radLandCover"
        Me.radLandCover.Size = New System.Drawing.Size(92, 17)
        Me.radLandCover.TabIndex = 12
        Me.radLandCover.Text = "radLandCover"
        Me.radLandCover.UseVisualStyleBackColor = True
        '
        'radLandUse
        '
        Me.radLandUse.AutoSize = True
        Me.radLandUse.Location = New System.Drawing.Point(383, 112)
        Me.radLandUse.Name = "radLandUse"
        Me.radLandUse.Size = New System.Drawing.Size(83, 17)
        Me.radLandUse.TabIndex = 13
        Me.radLandUse.Text = "radLandUse"
        Me.radLandUse.UseVisualStyleBackColor = True
        '
        'btLegend
        '
        Me.btLegend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btLegend.Location = New System.Drawing.Point(547, 135)
        Me.btLegend.Name = "btLegend"
        Me.btLegend.Size = New System.Drawing.Size(46, 20)
        Me.btLegend.TabIndex = 15
        Me.btLegend.Text = ". . ."
        Me.btLegend.UseVisualStyleBackColor = True
        Me.btLegend.Visible = False
        '
        'txtLegend
        '
        Me.txtLegend.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLegend.Location = New System.Drawing.Point(109, 135)
        Me.txtLegend.Name = "txtLegend"
        Me.txtLegend.ReadOnly = True
        Me.txtLegend.Size = New System.Drawing.Size(432, 20)
        Me.txtLegend.TabIndex = 14
        Me.txtLegend.Text = "txtLegend"
        Me.txtLegend.Visible = False
        '
        'lblRaster
        '
        Me.lblRaster.AutoSize = True
        Me.lblRaster.Location = New System.Drawing.Point(12, 161)
        Me.lblRaster.Name = "lblRaster"
        Me.lblRaster.Size = New System.Drawing.Size(48, 13)
        Me.lblRaster.TabIndex = 16
        Me.lblRaster.Text = "lblRaster"
        '
        'lblReference
        '
        Me.lblReference.AutoSize = True
        Me.lblReference.Location = New System.Drawing.Point(12, 261)
        Me.lblReference.Name = "lblReference"
        Me.lblReference.Size = New System.Drawing.Size(67, 13)
        Me.lblReference.TabIndex = 18
        Me.lblReference.Text = "lblReference"
        '
        'clbReference
        '
        Me.clbReference.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbReference.FormattingEnabled = True
        Me.clbReference.Location = New System.Drawing.Point(109, 261)
        Me.clbReference.Name = "clbReference"
        Me.clbReference.Size = New System.Drawing.Size(484, 79)
        Me.clbReference.TabIndex = 17
        '
        'btOpen
        '
        Me.btOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOpen.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOpen.Enabled = False
        Me.btOpen.Location = New System.Drawing.Point(440, 361)
        Me.btOpen.Name = "btOpen"
        Me.btOpen.Size = New System.Drawing.Size(153, 35)
        Me.btOpen.TabIndex = 19
        Me.btOpen.Text = "btOpen"
        Me.btOpen.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.Location = New System.Drawing.Point(263, 361)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(153, 35)
        Me.btCancel.TabIndex = 20
        Me.btCancel.Text = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'radNone
        '
        Me.radNone.AutoSize = True
        Me.radNone.Checked = True
        Me.radNone.Location = New System.Drawing.Point(503, 114)
        Me.radNone.Name = "radNone"
        Me.radNone.Size = New System.Drawing.Size(66, 17)
        Me.radNone.TabIndex = 21
        Me.radNone.TabStop = True
        Me.radNone.Text = "radNone"
        Me.radNone.UseVisualStyleBackColor = True
        '
        'madProjectByFolder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(605, 404)
        Me.Controls.Add(Me.radNone)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOpen)
        Me.Controls.Add(Me.lblReference)
        Me.Controls.Add(Me.clbReference)
        Me.Controls.Add(Me.lblRaster)
        Me.Controls.Add(Me.btLegend)
        Me.Controls.Add(Me.txtLegend)
        Me.Controls.Add(Me.radLandUse)
        Me.Controls.Add(Me.radLandCover)
        Me.Controls.Add(Me.radCustom)
        Me.Controls.Add(Me.lblLegend)
        Me.Controls.Add(Me.clbRaster)
        Me.Controls.Add(Me.cmbSegmentation)
        Me.Controls.Add(Me.lblSegmentation)
        Me.Controls.Add(Me.btSaveAs)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtDir)
        Me.Controls.Add(Me.lblDir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "madProjectByFolder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "madProjectByFolder"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDir As System.Windows.Forms.Label
    Friend WithEvents txtDir As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents btSaveAs As System.Windows.Forms.Button
    Friend WithEvents lblSegmentation As System.Windows.Forms.Label
    Friend WithEvents cmbSegmentation As System.Windows.Forms.ComboBox
    Friend WithEvents clbRaster As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblLegend As System.Windows.Forms.Label
    Friend WithEvents radCustom As System.Windows.Forms.RadioButton
    Friend WithEvents radLandCover As System.Windows.Forms.RadioButton
    Friend WithEvents radLandUse As System.Windows.Forms.RadioButton
    Friend WithEvents btLegend As System.Windows.Forms.Button
    Friend WithEvents txtLegend As System.Windows.Forms.TextBox
    Friend WithEvents lblRaster As System.Windows.Forms.Label
    Friend WithEvents lblReference As System.Windows.Forms.Label
    Friend WithEvents clbReference As System.Windows.Forms.CheckedListBox
    Friend WithEvents btOpen As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents radNone As System.Windows.Forms.RadioButton
End Class
