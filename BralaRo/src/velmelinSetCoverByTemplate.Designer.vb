<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class velmelinSetCoverByTemplate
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

    'N.B.: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btDiamInc = New System.Windows.Forms.Button
        Me.btDiamDec = New System.Windows.Forms.Button
        Me.btDiam6 = New System.Windows.Forms.Button
        Me.btDiam5 = New System.Windows.Forms.Button
        Me.btDiam4 = New System.Windows.Forms.Button
        Me.btDiam3 = New System.Windows.Forms.Button
        Me.btDiam2 = New System.Windows.Forms.Button
        Me.btDiam1 = New System.Windows.Forms.Button
        Me.txtDiam = New System.Windows.Forms.TextBox
        Me.btPercDec = New System.Windows.Forms.Button
        Me.btPercInc = New System.Windows.Forms.Button
        Me.btPerc6 = New System.Windows.Forms.Button
        Me.btPerc5 = New System.Windows.Forms.Button
        Me.txtPerc = New System.Windows.Forms.TextBox
        Me.btPerc4 = New System.Windows.Forms.Button
        Me.btPerc3 = New System.Windows.Forms.Button
        Me.btPerc2 = New System.Windows.Forms.Button
        Me.btPerc1 = New System.Windows.Forms.Button
        Me.lblRandomize = New System.Windows.Forms.Label
        Me.sldRnd = New System.Windows.Forms.TrackBar
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btCode = New System.Windows.Forms.Button
        Me.chkTrasparent = New System.Windows.Forms.CheckBox
        Me.chkHideTools = New System.Windows.Forms.CheckBox
        Me.tbTrasp = New System.Windows.Forms.TrackBar
        Me.radRect = New System.Windows.Forms.RadioButton
        Me.radCircle = New System.Windows.Forms.RadioButton
        Me.lblError = New System.Windows.Forms.Label
        Me.picPreview = New System.Windows.Forms.PictureBox
        Me.Panel1.SuspendLayout()
        CType(Me.sldRnd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.tbTrasp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.btDiamInc)
        Me.Panel1.Controls.Add(Me.btDiamDec)
        Me.Panel1.Controls.Add(Me.btDiam6)
        Me.Panel1.Controls.Add(Me.btDiam5)
        Me.Panel1.Controls.Add(Me.btDiam4)
        Me.Panel1.Controls.Add(Me.btDiam3)
        Me.Panel1.Controls.Add(Me.btDiam2)
        Me.Panel1.Controls.Add(Me.btDiam1)
        Me.Panel1.Controls.Add(Me.txtDiam)
        Me.Panel1.Controls.Add(Me.btPercDec)
        Me.Panel1.Controls.Add(Me.btPercInc)
        Me.Panel1.Controls.Add(Me.btPerc6)
        Me.Panel1.Controls.Add(Me.btPerc5)
        Me.Panel1.Controls.Add(Me.txtPerc)
        Me.Panel1.Controls.Add(Me.btPerc4)
        Me.Panel1.Controls.Add(Me.btPerc3)
        Me.Panel1.Controls.Add(Me.btPerc2)
        Me.Panel1.Controls.Add(Me.btPerc1)
        Me.Panel1.Location = New System.Drawing.Point(4, 352)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(272, 113)
        Me.Panel1.TabIndex = 23
        '
        'btDiamInc
        '
        Me.btDiamInc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDiamInc.Location = New System.Drawing.Point(242, 90)
        Me.btDiamInc.Name = "btDiamInc"
        Me.btDiamInc.Size = New System.Drawing.Size(30, 20)
        Me.btDiamInc.TabIndex = 39
        Me.btDiamInc.Tag = "1"
        Me.btDiamInc.Text = ">"
        Me.btDiamInc.UseVisualStyleBackColor = True
        '
        'btDiamDec
        '
        Me.btDiamDec.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDiamDec.Location = New System.Drawing.Point(142, 91)
        Me.btDiamDec.Name = "btDiamDec"
        Me.btDiamDec.Size = New System.Drawing.Size(30, 20)
        Me.btDiamDec.TabIndex = 38
        Me.btDiamDec.Tag = "-1"
        Me.btDiamDec.Text = "<"
        Me.btDiamDec.UseVisualStyleBackColor = True
        '
        'btDiam6
        '
        Me.btDiam6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDiam6.Location = New System.Drawing.Point(210, 62)
        Me.btDiam6.Name = "btDiam6"
        Me.btDiam6.Size = New System.Drawing.Size(62, 23)
        Me.btDiam6.TabIndex = 37
        Me.btDiam6.Tag = "30"
        Me.btDiam6.Text = "btDiam6"
        Me.btDiam6.UseVisualStyleBackColor = True
        '
        'btDiam5
        '
        Me.btDiam5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDiam5.Location = New System.Drawing.Point(142, 62)
        Me.btDiam5.Name = "btDiam5"
        Me.btDiam5.Size = New System.Drawing.Size(62, 23)
        Me.btDiam5.TabIndex = 36
        Me.btDiam5.Tag = "25"
        Me.btDiam5.Text = "btDiam5"
        Me.btDiam5.UseVisualStyleBackColor = True
        '
        'btDiam4
        '
        Me.btDiam4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDiam4.Location = New System.Drawing.Point(210, 33)
        Me.btDiam4.Name = "btDiam4"
        Me.btDiam4.Size = New System.Drawing.Size(62, 23)
        Me.btDiam4.TabIndex = 35
        Me.btDiam4.Tag = "20"
        Me.btDiam4.Text = "btDiam4"
        Me.btDiam4.UseVisualStyleBackColor = True
        '
        'btDiam3
        '
        Me.btDiam3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDiam3.Location = New System.Drawing.Point(142, 33)
        Me.btDiam3.Name = "btDiam3"
        Me.btDiam3.Size = New System.Drawing.Size(62, 23)
        Me.btDiam3.TabIndex = 34
        Me.btDiam3.Tag = "15"
        Me.btDiam3.Text = "btDiam3"
        Me.btDiam3.UseVisualStyleBackColor = True
        '
        'btDiam2
        '
        Me.btDiam2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDiam2.Location = New System.Drawing.Point(210, 4)
        Me.btDiam2.Name = "btDiam2"
        Me.btDiam2.Size = New System.Drawing.Size(62, 23)
        Me.btDiam2.TabIndex = 33
        Me.btDiam2.Tag = "10"
        Me.btDiam2.Text = "btDiam2"
        Me.btDiam2.UseVisualStyleBackColor = True
        '
        'btDiam1
        '
        Me.btDiam1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDiam1.Location = New System.Drawing.Point(142, 4)
        Me.btDiam1.Name = "btDiam1"
        Me.btDiam1.Size = New System.Drawing.Size(62, 23)
        Me.btDiam1.TabIndex = 32
        Me.btDiam1.Tag = "5"
        Me.btDiam1.Text = "btDiam1"
        Me.btDiam1.UseVisualStyleBackColor = True
        '
        'txtDiam
        '
        Me.txtDiam.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDiam.Location = New System.Drawing.Point(174, 91)
        Me.txtDiam.Name = "txtDiam"
        Me.txtDiam.Size = New System.Drawing.Size(66, 20)
        Me.txtDiam.TabIndex = 31
        Me.txtDiam.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btPercDec
        '
        Me.btPercDec.Location = New System.Drawing.Point(0, 90)
        Me.btPercDec.Name = "btPercDec"
        Me.btPercDec.Size = New System.Drawing.Size(30, 20)
        Me.btPercDec.TabIndex = 30
        Me.btPercDec.Tag = "-1"
        Me.btPercDec.Text = "<"
        Me.btPercDec.UseVisualStyleBackColor = True
        '
        'btPercInc
        '
        Me.btPercInc.Location = New System.Drawing.Point(100, 91)
        Me.btPercInc.Name = "btPercInc"
        Me.btPercInc.Size = New System.Drawing.Size(30, 20)
        Me.btPercInc.TabIndex = 29
        Me.btPercInc.Tag = "1"
        Me.btPercInc.Text = ">"
        Me.btPercInc.UseVisualStyleBackColor = True
        '
        'btPerc6
        '
        Me.btPerc6.Location = New System.Drawing.Point(68, 62)
        Me.btPerc6.Name = "btPerc6"
        Me.btPerc6.Size = New System.Drawing.Size(62, 23)
        Me.btPerc6.TabIndex = 28
        Me.btPerc6.Tag = "60"
        Me.btPerc6.Text = "btPerc6"
        Me.btPerc6.UseVisualStyleBackColor = True
        '
        'btPerc5
        '
        Me.btPerc5.Location = New System.Drawing.Point(0, 62)
        Me.btPerc5.Name = "btPerc5"
        Me.btPerc5.Size = New System.Drawing.Size(62, 23)
        Me.btPerc5.TabIndex = 27
        Me.btPerc5.Tag = "50"
        Me.btPerc5.Text = "btPerc5"
        Me.btPerc5.UseVisualStyleBackColor = True
        '
        'txtPerc
        '
        Me.txtPerc.Location = New System.Drawing.Point(32, 91)
        Me.txtPerc.Name = "txtPerc"
        Me.txtPerc.Size = New System.Drawing.Size(66, 20)
        Me.txtPerc.TabIndex = 26
        Me.txtPerc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btPerc4
        '
        Me.btPerc4.Location = New System.Drawing.Point(68, 33)
        Me.btPerc4.Name = "btPerc4"
        Me.btPerc4.Size = New System.Drawing.Size(62, 23)
        Me.btPerc4.TabIndex = 25
        Me.btPerc4.Tag = "40"
        Me.btPerc4.Text = "btPerc4"
        Me.btPerc4.UseVisualStyleBackColor = True
        '
        'btPerc3
        '
        Me.btPerc3.Location = New System.Drawing.Point(0, 33)
        Me.btPerc3.Name = "btPerc3"
        Me.btPerc3.Size = New System.Drawing.Size(62, 23)
        Me.btPerc3.TabIndex = 24
        Me.btPerc3.Tag = "30"
        Me.btPerc3.Text = "btPerc3"
        Me.btPerc3.UseVisualStyleBackColor = True
        '
        'btPerc2
        '
        Me.btPerc2.Location = New System.Drawing.Point(68, 4)
        Me.btPerc2.Name = "btPerc2"
        Me.btPerc2.Size = New System.Drawing.Size(62, 23)
        Me.btPerc2.TabIndex = 23
        Me.btPerc2.Tag = "20"
        Me.btPerc2.Text = "btPerc2"
        Me.btPerc2.UseVisualStyleBackColor = True
        '
        'btPerc1
        '
        Me.btPerc1.Location = New System.Drawing.Point(0, 4)
        Me.btPerc1.Name = "btPerc1"
        Me.btPerc1.Size = New System.Drawing.Size(62, 23)
        Me.btPerc1.TabIndex = 22
        Me.btPerc1.Tag = "10"
        Me.btPerc1.Text = "btPerc1"
        Me.btPerc1.UseVisualStyleBackColor = True
        '
        'lblRandomize
        '
        Me.lblRandomize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRandomize.Location = New System.Drawing.Point(174, 327)
        Me.lblRandomize.Name = "lblRandomize"
        Me.lblRandomize.Size = New System.Drawing.Size(92, 17)
        Me.lblRandomize.TabIndex = 25
        Me.lblRandomize.Text = "lblRandomize"
        Me.lblRandomize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRandomize.Visible = False
        '
        'sldRnd
        '
        Me.sldRnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sldRnd.LargeChange = 10
        Me.sldRnd.Location = New System.Drawing.Point(181, 309)
        Me.sldRnd.Maximum = 50
        Me.sldRnd.Name = "sldRnd"
        Me.sldRnd.Size = New System.Drawing.Size(93, 45)
        Me.sldRnd.TabIndex = 30
        Me.sldRnd.TickFrequency = 10
        Me.sldRnd.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.btCode)
        Me.Panel2.Controls.Add(Me.chkTrasparent)
        Me.Panel2.Controls.Add(Me.chkHideTools)
        Me.Panel2.Controls.Add(Me.tbTrasp)
        Me.Panel2.Controls.Add(Me.lblRandomize)
        Me.Panel2.Controls.Add(Me.radRect)
        Me.Panel2.Controls.Add(Me.sldRnd)
        Me.Panel2.Controls.Add(Me.radCircle)
        Me.Panel2.Controls.Add(Me.lblError)
        Me.Panel2.Controls.Add(Me.picPreview)
        Me.Panel2.Location = New System.Drawing.Point(4, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(272, 341)
        Me.Panel2.TabIndex = 24
        '
        'btCode
        '
        Me.btCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCode.Location = New System.Drawing.Point(100, 302)
        Me.btCode.Name = "btCode"
        Me.btCode.Size = New System.Drawing.Size(72, 39)
        Me.btCode.TabIndex = 27
        Me.btCode.Text = "btCode"
        Me.btCode.UseVisualStyleBackColor = True
        '
        'chkTrasparent
        '
        Me.chkTrasparent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkTrasparent.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTrasparent.Location = New System.Drawing.Point(3, 296)
        Me.chkTrasparent.Name = "chkTrasparent"
        Me.chkTrasparent.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkTrasparent.Size = New System.Drawing.Size(100, 17)
        Me.chkTrasparent.TabIndex = 24
        Me.chkTrasparent.Text = "chkTrasparent"
        Me.chkTrasparent.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTrasparent.UseVisualStyleBackColor = True
        '
        'chkHideTools
        '
        Me.chkHideTools.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkHideTools.Location = New System.Drawing.Point(3, 273)
        Me.chkHideTools.Name = "chkHideTools"
        Me.chkHideTools.Size = New System.Drawing.Size(100, 17)
        Me.chkHideTools.TabIndex = 25
        Me.chkHideTools.Text = "chkHideTools"
        Me.chkHideTools.UseVisualStyleBackColor = True
        '
        'tbTrasp
        '
        Me.tbTrasp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbTrasp.LargeChange = 10
        Me.tbTrasp.Location = New System.Drawing.Point(3, 309)
        Me.tbTrasp.Maximum = 100
        Me.tbTrasp.Minimum = 10
        Me.tbTrasp.Name = "tbTrasp"
        Me.tbTrasp.Size = New System.Drawing.Size(91, 45)
        Me.tbTrasp.TabIndex = 30
        Me.tbTrasp.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbTrasp.Value = 50
        '
        'radRect
        '
        Me.radRect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radRect.AutoSize = True
        Me.radRect.Location = New System.Drawing.Point(209, 295)
        Me.radRect.Name = "radRect"
        Me.radRect.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.radRect.Size = New System.Drawing.Size(63, 17)
        Me.radRect.TabIndex = 29
        Me.radRect.Text = "radRect"
        Me.radRect.UseVisualStyleBackColor = True
        '
        'radCircle
        '
        Me.radCircle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radCircle.AutoSize = True
        Me.radCircle.Checked = True
        Me.radCircle.Location = New System.Drawing.Point(205, 272)
        Me.radCircle.Name = "radCircle"
        Me.radCircle.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.radCircle.Size = New System.Drawing.Size(66, 17)
        Me.radCircle.TabIndex = 28
        Me.radCircle.TabStop = True
        Me.radCircle.Text = "radCircle"
        Me.radCircle.UseVisualStyleBackColor = True
        '
        'lblError
        '
        Me.lblError.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblError.Location = New System.Drawing.Point(8, 252)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(258, 13)
        Me.lblError.TabIndex = 26
        Me.lblError.Text = "22.9 %"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picPreview
        '
        Me.picPreview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picPreview.Location = New System.Drawing.Point(0, 0)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.Size = New System.Drawing.Size(272, 249)
        Me.picPreview.TabIndex = 23
        Me.picPreview.TabStop = False
        '
        'velmelinSetCoverByTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(282, 469)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(290, 400)
        Me.Name = "velmelinSetCoverByTemplate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "genSetCover"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.sldRnd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.tbTrasp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btDiamInc As System.Windows.Forms.Button
    Friend WithEvents btDiamDec As System.Windows.Forms.Button
    Friend WithEvents btDiam6 As System.Windows.Forms.Button
    Friend WithEvents btDiam5 As System.Windows.Forms.Button
    Friend WithEvents btDiam4 As System.Windows.Forms.Button
    Friend WithEvents btDiam3 As System.Windows.Forms.Button
    Friend WithEvents btDiam2 As System.Windows.Forms.Button
    Friend WithEvents btDiam1 As System.Windows.Forms.Button
    Friend WithEvents txtDiam As System.Windows.Forms.TextBox
    Friend WithEvents btPercDec As System.Windows.Forms.Button
    Friend WithEvents btPercInc As System.Windows.Forms.Button
    Friend WithEvents btPerc6 As System.Windows.Forms.Button
    Friend WithEvents btPerc5 As System.Windows.Forms.Button
    Friend WithEvents txtPerc As System.Windows.Forms.TextBox
    Friend WithEvents btPerc4 As System.Windows.Forms.Button
    Friend WithEvents btPerc3 As System.Windows.Forms.Button
    Friend WithEvents btPerc2 As System.Windows.Forms.Button
    Friend WithEvents btPerc1 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkHideTools As System.Windows.Forms.CheckBox
    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
    Friend WithEvents chkTrasparent As System.Windows.Forms.CheckBox
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents btCode As System.Windows.Forms.Button
    Friend WithEvents radRect As System.Windows.Forms.RadioButton
    Friend WithEvents radCircle As System.Windows.Forms.RadioButton
    Friend WithEvents sldRnd As System.Windows.Forms.TrackBar
    Friend WithEvents lblRandomize As System.Windows.Forms.Label
    Friend WithEvents tbTrasp As System.Windows.Forms.TrackBar
End Class
