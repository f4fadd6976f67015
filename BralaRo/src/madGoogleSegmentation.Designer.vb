<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class madGoogleSegmentation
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btCancel = New System.Windows.Forms.Button
        Me.btApply = New System.Windows.Forms.Button
        Me.grPre = New System.Windows.Forms.GroupBox
        Me.lblMinPixelHelp = New System.Windows.Forms.Label
        Me.lblMinPixel = New System.Windows.Forms.Label
        Me.txtMinPixel = New System.Windows.Forms.TextBox
        Me.lblStdHelp = New System.Windows.Forms.Label
        Me.lblStd = New System.Windows.Forms.Label
        Me.txtStd = New System.Windows.Forms.TextBox
        Me.lblSmoothHelp = New System.Windows.Forms.Label
        Me.lblSmooth = New System.Windows.Forms.Label
        Me.txtSmooth = New System.Windows.Forms.TextBox
        Me.grPost = New System.Windows.Forms.GroupBox
        Me.lblTopo = New System.Windows.Forms.Label
        Me.cmbTopo = New System.Windows.Forms.ComboBox
        Me.lblMinPolAreaHelp = New System.Windows.Forms.Label
        Me.lblMinPolArea = New System.Windows.Forms.Label
        Me.txtPolArea = New System.Windows.Forms.TextBox
        Me.lblBorderHelp = New System.Windows.Forms.Label
        Me.lblBorder = New System.Windows.Forms.Label
        Me.txtBorder = New System.Windows.Forms.TextBox
        Me.btReset = New System.Windows.Forms.Button
        Me.grPre.SuspendLayout()
        Me.grPost.SuspendLayout()
        Me.SuspendLayout()
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(324, 351)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(121, 34)
        Me.btCancel.TabIndex = 8
        Me.btCancel.Text = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btApply
        '
        Me.btApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btApply.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btApply.Location = New System.Drawing.Point(451, 351)
        Me.btApply.Name = "btApply"
        Me.btApply.Size = New System.Drawing.Size(121, 34)
        Me.btApply.TabIndex = 7
        Me.btApply.Text = "btApply"
        Me.btApply.UseVisualStyleBackColor = True
        '
        'grPre
        '
        Me.grPre.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grPre.Controls.Add(Me.lblMinPixelHelp)
        Me.grPre.Controls.Add(Me.lblMinPixel)
        Me.grPre.Controls.Add(Me.txtMinPixel)
        Me.grPre.Controls.Add(Me.lblStdHelp)
        Me.grPre.Controls.Add(Me.lblStd)
        Me.grPre.Controls.Add(Me.txtStd)
        Me.grPre.Controls.Add(Me.lblSmoothHelp)
        Me.grPre.Controls.Add(Me.lblSmooth)
        Me.grPre.Controls.Add(Me.txtSmooth)
        Me.grPre.Location = New System.Drawing.Point(12, 12)
        Me.grPre.Name = "grPre"
        Me.grPre.Size = New System.Drawing.Size(560, 177)
        Me.grPre.TabIndex = 9
        Me.grPre.TabStop = False
        Me.grPre.Text = "grPre"
        '
        'lblMinPixelHelp
        '
        Me.lblMinPixelHelp.AutoSize = True
        Me.lblMinPixelHelp.Location = New System.Drawing.Point(351, 129)
        Me.lblMinPixelHelp.Name = "lblMinPixelHelp"
        Me.lblMinPixelHelp.Size = New System.Drawing.Size(78, 13)
        Me.lblMinPixelHelp.TabIndex = 9
        Me.lblMinPixelHelp.Text = "lblMinPixelHelp"
        '
        'lblMinPixel
        '
        Me.lblMinPixel.AutoSize = True
        Me.lblMinPixel.Location = New System.Drawing.Point(6, 129)
        Me.lblMinPixel.Name = "lblMinPixel"
        Me.lblMinPixel.Size = New System.Drawing.Size(56, 13)
        Me.lblMinPixel.TabIndex = 8
        Me.lblMinPixel.Text = "lblMinPixel"
        '
        'txtMinPixel
        '
        Me.txtMinPixel.Location = New System.Drawing.Point(227, 126)
        Me.txtMinPixel.Name = "txtMinPixel"
        Me.txtMinPixel.Size = New System.Drawing.Size(107, 20)
        Me.txtMinPixel.TabIndex = 7
        '
        'lblStdHelp
        '
        Me.lblStdHelp.AutoSize = True
        Me.lblStdHelp.Location = New System.Drawing.Point(351, 76)
        Me.lblStdHelp.Name = "lblStdHelp"
        Me.lblStdHelp.Size = New System.Drawing.Size(55, 13)
        Me.lblStdHelp.TabIndex = 6
        Me.lblStdHelp.Text = "lblStdHelp"
        '
        'lblStd
        '
        Me.lblStd.AutoSize = True
        Me.lblStd.Location = New System.Drawing.Point(6, 76)
        Me.lblStd.Name = "lblStd"
        Me.lblStd.Size = New System.Drawing.Size(33, 13)
        Me.lblStd.TabIndex = 5
        Me.lblStd.Text = "lblStd"
        '
        'txtStd
        '
        Me.txtStd.Location = New System.Drawing.Point(227, 73)
        Me.txtStd.Name = "txtStd"
        Me.txtStd.Size = New System.Drawing.Size(107, 20)
        Me.txtStd.TabIndex = 4
        '
        'lblSmoothHelp
        '
        Me.lblSmoothHelp.AutoSize = True
        Me.lblSmoothHelp.Location = New System.Drawing.Point(351, 21)
        Me.lblSmoothHelp.Name = "lblSmoothHelp"
        Me.lblSmoothHelp.Size = New System.Drawing.Size(75, 13)
        Me.lblSmoothHelp.TabIndex = 3
        Me.lblSmoothHelp.Text = "lblSmoothHelp"
        '
        'lblSmooth
        '
        Me.lblSmooth.AutoSize = True
        Me.lblSmooth.Location = New System.Drawing.Point(6, 21)
        Me.lblSmooth.Name = "lblSmooth"
        Me.lblSmooth.Size = New System.Drawing.Size(53, 13)
        Me.lblSmooth.TabIndex = 2
        Me.lblSmooth.Text = "lblSmooth"
        '
        'txtSmooth
        '
        Me.txtSmooth.Location = New System.Drawing.Point(227, 18)
        Me.txtSmooth.Name = "txtSmooth"
        Me.txtSmooth.Size = New System.Drawing.Size(107, 20)
        Me.txtSmooth.TabIndex = 1
        '
        'grPost
        '
        Me.grPost.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grPost.Controls.Add(Me.lblTopo)
        Me.grPost.Controls.Add(Me.cmbTopo)
        Me.grPost.Controls.Add(Me.lblMinPolAreaHelp)
        Me.grPost.Controls.Add(Me.lblMinPolArea)
        Me.grPost.Controls.Add(Me.txtPolArea)
        Me.grPost.Controls.Add(Me.lblBorderHelp)
        Me.grPost.Controls.Add(Me.lblBorder)
        Me.grPost.Controls.Add(Me.txtBorder)
        Me.grPost.Location = New System.Drawing.Point(12, 195)
        Me.grPost.Name = "grPost"
        Me.grPost.Size = New System.Drawing.Size(560, 150)
        Me.grPost.TabIndex = 10
        Me.grPost.TabStop = False
        Me.grPost.Text = "grPost"
        '
        'lblTopo
        '
        Me.lblTopo.AutoSize = True
        Me.lblTopo.Location = New System.Drawing.Point(6, 126)
        Me.lblTopo.Name = "lblTopo"
        Me.lblTopo.Size = New System.Drawing.Size(42, 13)
        Me.lblTopo.TabIndex = 11
        Me.lblTopo.Text = "lblTopo"
        '
        'cmbTopo
        '
        Me.cmbTopo.FormattingEnabled = True
        Me.cmbTopo.Location = New System.Drawing.Point(227, 123)
        Me.cmbTopo.Name = "cmbTopo"
        Me.cmbTopo.Size = New System.Drawing.Size(231, 21)
        Me.cmbTopo.TabIndex = 10
        '
        'lblMinPolAreaHelp
        '
        Me.lblMinPolAreaHelp.AutoSize = True
        Me.lblMinPolAreaHelp.Location = New System.Drawing.Point(351, 73)
        Me.lblMinPolAreaHelp.Name = "lblMinPolAreaHelp"
        Me.lblMinPolAreaHelp.Size = New System.Drawing.Size(93, 13)
        Me.lblMinPolAreaHelp.TabIndex = 9
        Me.lblMinPolAreaHelp.Text = "lblMinPolAreaHelp"
        '
        'lblMinPolArea
        '
        Me.lblMinPolArea.AutoSize = True
        Me.lblMinPolArea.Location = New System.Drawing.Point(6, 73)
        Me.lblMinPolArea.Name = "lblMinPolArea"
        Me.lblMinPolArea.Size = New System.Drawing.Size(71, 13)
        Me.lblMinPolArea.TabIndex = 8
        Me.lblMinPolArea.Text = "lblMinPolArea"
        '
        'txtPolArea
        '
        Me.txtPolArea.Location = New System.Drawing.Point(227, 70)
        Me.txtPolArea.Name = "txtPolArea"
        Me.txtPolArea.Size = New System.Drawing.Size(107, 20)
        Me.txtPolArea.TabIndex = 7
        '
        'lblBorderHelp
        '
        Me.lblBorderHelp.AutoSize = True
        Me.lblBorderHelp.Location = New System.Drawing.Point(351, 22)
        Me.lblBorderHelp.Name = "lblBorderHelp"
        Me.lblBorderHelp.Size = New System.Drawing.Size(70, 13)
        Me.lblBorderHelp.TabIndex = 6
        Me.lblBorderHelp.Text = "lblBorderHelp"
        '
        'lblBorder
        '
        Me.lblBorder.AutoSize = True
        Me.lblBorder.Location = New System.Drawing.Point(6, 22)
        Me.lblBorder.Name = "lblBorder"
        Me.lblBorder.Size = New System.Drawing.Size(48, 13)
        Me.lblBorder.TabIndex = 5
        Me.lblBorder.Text = "lblBorder"
        '
        'txtBorder
        '
        Me.txtBorder.Location = New System.Drawing.Point(227, 19)
        Me.txtBorder.Name = "txtBorder"
        Me.txtBorder.Size = New System.Drawing.Size(107, 20)
        Me.txtBorder.TabIndex = 4
        '
        'btReset
        '
        Me.btReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btReset.Location = New System.Drawing.Point(12, 351)
        Me.btReset.Name = "btReset"
        Me.btReset.Size = New System.Drawing.Size(121, 34)
        Me.btReset.TabIndex = 11
        Me.btReset.Text = "btReset"
        Me.btReset.UseVisualStyleBackColor = True
        '
        'madGoogleSegmentation
        '
        Me.AcceptButton = Me.btApply
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(584, 397)
        Me.Controls.Add(Me.btReset)
        Me.Controls.Add(Me.grPost)
        Me.Controls.Add(Me.grPre)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btApply)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "madGoogleSegmentation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " "
        Me.grPre.ResumeLayout(False)
        Me.grPre.PerformLayout()
        Me.grPost.ResumeLayout(False)
        Me.grPost.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btApply As System.Windows.Forms.Button
    Friend WithEvents grPre As System.Windows.Forms.GroupBox
    Friend WithEvents grPost As System.Windows.Forms.GroupBox
    Friend WithEvents lblSmooth As System.Windows.Forms.Label
    Friend WithEvents txtSmooth As System.Windows.Forms.TextBox
    Friend WithEvents lblMinPixelHelp As System.Windows.Forms.Label
    Friend WithEvents lblMinPixel As System.Windows.Forms.Label
    Friend WithEvents txtMinPixel As System.Windows.Forms.TextBox
    Friend WithEvents lblStdHelp As System.Windows.Forms.Label
    Friend WithEvents lblStd As System.Windows.Forms.Label
    Friend WithEvents txtStd As System.Windows.Forms.TextBox
    Friend WithEvents lblSmoothHelp As System.Windows.Forms.Label
    Friend WithEvents lblBorderHelp As System.Windows.Forms.Label
    Friend WithEvents lblBorder As System.Windows.Forms.Label
    Friend WithEvents txtBorder As System.Windows.Forms.TextBox
    Friend WithEvents lblMinPolAreaHelp As System.Windows.Forms.Label
    Friend WithEvents lblMinPolArea As System.Windows.Forms.Label
    Friend WithEvents txtPolArea As System.Windows.Forms.TextBox
    Friend WithEvents btReset As System.Windows.Forms.Button
    Friend WithEvents lblTopo As System.Windows.Forms.Label
    Friend WithEvents cmbTopo As System.Windows.Forms.ComboBox
End Class
