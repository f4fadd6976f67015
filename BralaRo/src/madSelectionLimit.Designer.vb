<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class madSelectionLimit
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
        Me.btDoNotApply = New System.Windows.Forms.Button
        Me.btApply = New System.Windows.Forms.Button
        Me.lblSelectionString = New System.Windows.Forms.Label
        Me.txtSelectionString = New System.Windows.Forms.TextBox
        Me.lblExamples = New System.Windows.Forms.Label
        Me.listAttribute = New System.Windows.Forms.ListBox
        Me.chkShowWin = New System.Windows.Forms.CheckBox
        Me.BTselCoded = New System.Windows.Forms.Button
        Me.BTselNoCoded = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btDoNotApply
        '
        Me.btDoNotApply.Location = New System.Drawing.Point(256, 224)
        Me.btDoNotApply.Name = "btDoNotApply"
        Me.btDoNotApply.Size = New System.Drawing.Size(238, 33)
        Me.btDoNotApply.TabIndex = 8
        Me.btDoNotApply.Text = "btDoNotApply"
        Me.btDoNotApply.UseVisualStyleBackColor = True
        '
        'btApply
        '
        Me.btApply.Location = New System.Drawing.Point(12, 224)
        Me.btApply.Name = "btApply"
        Me.btApply.Size = New System.Drawing.Size(238, 33)
        Me.btApply.TabIndex = 7
        Me.btApply.Text = "btApply"
        Me.btApply.UseVisualStyleBackColor = True
        '
        'lblSelectionString
        '
        Me.lblSelectionString.AutoSize = True
        Me.lblSelectionString.Location = New System.Drawing.Point(12, 9)
        Me.lblSelectionString.Name = "lblSelectionString"
        Me.lblSelectionString.Size = New System.Drawing.Size(88, 13)
        Me.lblSelectionString.TabIndex = 9
        Me.lblSelectionString.Text = "lblSelectionString"
        '
        'txtSelectionString
        '
        Me.txtSelectionString.Location = New System.Drawing.Point(12, 25)
        Me.txtSelectionString.Name = "txtSelectionString"
        Me.txtSelectionString.Size = New System.Drawing.Size(482, 20)
        Me.txtSelectionString.TabIndex = 10
        Me.txtSelectionString.Text = "txtSelectionString"
        '
        'lblExamples
        '
        Me.lblExamples.Location = New System.Drawing.Point(185, 60)
        Me.lblExamples.Name = "lblExamples"
        Me.lblExamples.Size = New System.Drawing.Size(309, 85)
        Me.lblExamples.TabIndex = 11
        Me.lblExamples.Text = "lblExamples"
        '
        'listAttribute
        '
        Me.listAttribute.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listAttribute.FormattingEnabled = True
        Me.listAttribute.Location = New System.Drawing.Point(15, 51)
        Me.listAttribute.Name = "listAttribute"
        Me.listAttribute.Size = New System.Drawing.Size(164, 160)
        Me.listAttribute.TabIndex = 12
        '
        'chkShowWin
        '
        Me.chkShowWin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowWin.AutoSize = True
        Me.chkShowWin.Location = New System.Drawing.Point(404, 205)
        Me.chkShowWin.Name = "chkShowWin"
        Me.chkShowWin.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkShowWin.Size = New System.Drawing.Size(90, 17)
        Me.chkShowWin.TabIndex = 13
        Me.chkShowWin.Text = "chkShowWin"
        Me.chkShowWin.UseVisualStyleBackColor = True
        '
        'BTselCoded
        '
        Me.BTselCoded.Location = New System.Drawing.Point(386, 148)
        Me.BTselCoded.Name = "BTselCoded"
        Me.BTselCoded.Size = New System.Drawing.Size(108, 23)
        Me.BTselCoded.TabIndex = 14
        Me.BTselCoded.Text = "Button1"
        Me.BTselCoded.UseVisualStyleBackColor = True
        '
        'BTselNoCoded
        '
        Me.BTselNoCoded.Location = New System.Drawing.Point(386, 177)
        Me.BTselNoCoded.Name = "BTselNoCoded"
        Me.BTselNoCoded.Size = New System.Drawing.Size(108, 23)
        Me.BTselNoCoded.TabIndex = 15
        Me.BTselNoCoded.Text = "Button1"
        Me.BTselNoCoded.UseVisualStyleBackColor = True
        '
        'madSelectionLimit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(506, 269)
        Me.Controls.Add(Me.BTselNoCoded)
        Me.Controls.Add(Me.BTselCoded)
        Me.Controls.Add(Me.chkShowWin)
        Me.Controls.Add(Me.listAttribute)
        Me.Controls.Add(Me.lblExamples)
        Me.Controls.Add(Me.txtSelectionString)
        Me.Controls.Add(Me.lblSelectionString)
        Me.Controls.Add(Me.btDoNotApply)
        Me.Controls.Add(Me.btApply)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "madSelectionLimit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "madSelectionLimit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btDoNotApply As System.Windows.Forms.Button
    Friend WithEvents btApply As System.Windows.Forms.Button
    Friend WithEvents lblSelectionString As System.Windows.Forms.Label
    Friend WithEvents txtSelectionString As System.Windows.Forms.TextBox
    Friend WithEvents lblExamples As System.Windows.Forms.Label
    Friend WithEvents listAttribute As System.Windows.Forms.ListBox
    Friend WithEvents chkShowWin As System.Windows.Forms.CheckBox
    Friend WithEvents BTselCoded As System.Windows.Forms.Button
    Friend WithEvents BTselNoCoded As System.Windows.Forms.Button
End Class
