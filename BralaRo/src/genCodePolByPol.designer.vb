<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class genCodePolByPol
	Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()		
	End Sub
	'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
	'Non modificarla con l'editor del codice.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.lblTargetTheme = New System.Windows.Forms.Label
		Me.cmbTargetTheme = New System.Windows.Forms.ComboBox
		Me.cmbSourceTheme = New System.Windows.Forms.ComboBox
		Me.lblSourceTheme = New System.Windows.Forms.Label
		Me.lblFields = New System.Windows.Forms.Label
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.chkMaskFields = New System.Windows.Forms.CheckBox
		Me.cmbPERC = New System.Windows.Forms.ComboBox
		Me.cmbUSERLABEL = New System.Windows.Forms.ComboBox
		Me.cmbCODE = New System.Windows.Forms.ComboBox
		Me.lblPERC = New System.Windows.Forms.Label
		Me.lblUSERLABEL = New System.Windows.Forms.Label
		Me.lblCODE = New System.Windows.Forms.Label
		Me.butCancel = New System.Windows.Forms.Button
		Me.butOpen = New System.Windows.Forms.Button
		Me.lblDot2SegMixed = New System.Windows.Forms.Label
		Me.lblDot2SegSingle = New System.Windows.Forms.Label
		Me.GroupBox1.SuspendLayout()
		Me.SuspendLayout()
		'
		'lblTargetTheme
		'
		Me.lblTargetTheme.AutoSize = True
		Me.lblTargetTheme.Location = New System.Drawing.Point(12, 9)
		Me.lblTargetTheme.Name = "lblTargetTheme"
		Me.lblTargetTheme.Size = New System.Drawing.Size(81, 13)
		Me.lblTargetTheme.TabIndex = 0
		Me.lblTargetTheme.Text = "lblTargetTheme"
		'
		'cmbTargetTheme
		'
		Me.cmbTargetTheme.FormattingEnabled = True
		Me.cmbTargetTheme.Location = New System.Drawing.Point(157, 6)
		Me.cmbTargetTheme.Name = "cmbTargetTheme"
		Me.cmbTargetTheme.Size = New System.Drawing.Size(376, 21)
		Me.cmbTargetTheme.TabIndex = 1
		'
		'cmbSourceTheme
		'
		Me.cmbSourceTheme.FormattingEnabled = True
		Me.cmbSourceTheme.Location = New System.Drawing.Point(157, 33)
		Me.cmbSourceTheme.Name = "cmbSourceTheme"
		Me.cmbSourceTheme.Size = New System.Drawing.Size(376, 21)
		Me.cmbSourceTheme.TabIndex = 3
		'
		'lblSourceTheme
		'
		Me.lblSourceTheme.AutoSize = True
		Me.lblSourceTheme.Location = New System.Drawing.Point(12, 36)
		Me.lblSourceTheme.Name = "lblSourceTheme"
		Me.lblSourceTheme.Size = New System.Drawing.Size(84, 13)
		Me.lblSourceTheme.TabIndex = 2
		Me.lblSourceTheme.Text = "lblSourceTheme"
		'
		'lblFields
		'
		Me.lblFields.AutoSize = True
		Me.lblFields.Location = New System.Drawing.Point(12, 95)
		Me.lblFields.Name = "lblFields"
		Me.lblFields.Size = New System.Drawing.Size(44, 13)
		Me.lblFields.TabIndex = 34
		Me.lblFields.Text = "lblFields"
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.chkMaskFields)
		Me.GroupBox1.Controls.Add(Me.cmbPERC)
		Me.GroupBox1.Controls.Add(Me.cmbUSERLABEL)
		Me.GroupBox1.Controls.Add(Me.cmbCODE)
		Me.GroupBox1.Controls.Add(Me.lblPERC)
		Me.GroupBox1.Controls.Add(Me.lblUSERLABEL)
		Me.GroupBox1.Controls.Add(Me.lblCODE)
		Me.GroupBox1.Location = New System.Drawing.Point(157, 60)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(376, 96)
		Me.GroupBox1.TabIndex = 33
		Me.GroupBox1.TabStop = False
		'
		'chkMaskFields
		'
		Me.chkMaskFields.AutoSize = True
		Me.chkMaskFields.Checked = True
		Me.chkMaskFields.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkMaskFields.Location = New System.Drawing.Point(9, 65)
		Me.chkMaskFields.Name = "chkMaskFields"
		Me.chkMaskFields.Size = New System.Drawing.Size(97, 17)
		Me.chkMaskFields.TabIndex = 40
		Me.chkMaskFields.Text = "chkMaskFields"
		Me.chkMaskFields.UseVisualStyleBackColor = True
		'
		'cmbPERC
		'
		Me.cmbPERC.Enabled = False
		Me.cmbPERC.FormattingEnabled = True
		Me.cmbPERC.Location = New System.Drawing.Point(256, 32)
		Me.cmbPERC.Name = "cmbPERC"
		Me.cmbPERC.Size = New System.Drawing.Size(110, 21)
		Me.cmbPERC.TabIndex = 39
		'
		'cmbUSERLABEL
		'
		Me.cmbUSERLABEL.Enabled = False
		Me.cmbUSERLABEL.FormattingEnabled = True
		Me.cmbUSERLABEL.Location = New System.Drawing.Point(131, 32)
		Me.cmbUSERLABEL.Name = "cmbUSERLABEL"
		Me.cmbUSERLABEL.Size = New System.Drawing.Size(110, 21)
		Me.cmbUSERLABEL.TabIndex = 38
		'
		'cmbCODE
		'
		Me.cmbCODE.Enabled = False
		Me.cmbCODE.FormattingEnabled = True
		Me.cmbCODE.Location = New System.Drawing.Point(6, 32)
		Me.cmbCODE.Name = "cmbCODE"
		Me.cmbCODE.Size = New System.Drawing.Size(110, 21)
		Me.cmbCODE.TabIndex = 37
		'
		'lblPERC
		'
		Me.lblPERC.AutoSize = True
		Me.lblPERC.Location = New System.Drawing.Point(256, 16)
		Me.lblPERC.Name = "lblPERC"
		Me.lblPERC.Size = New System.Drawing.Size(46, 13)
		Me.lblPERC.TabIndex = 36
		Me.lblPERC.Text = "lblPERC"
		'
		'lblUSERLABEL
		'
		Me.lblUSERLABEL.AutoSize = True
		Me.lblUSERLABEL.Location = New System.Drawing.Point(131, 16)
		Me.lblUSERLABEL.Name = "lblUSERLABEL"
		Me.lblUSERLABEL.Size = New System.Drawing.Size(80, 13)
		Me.lblUSERLABEL.TabIndex = 35
		Me.lblUSERLABEL.Text = "lblUSERLABEL"
		'
		'lblCODE
		'
		Me.lblCODE.AutoSize = True
		Me.lblCODE.Location = New System.Drawing.Point(6, 16)
		Me.lblCODE.Name = "lblCODE"
		Me.lblCODE.Size = New System.Drawing.Size(47, 13)
		Me.lblCODE.TabIndex = 31
		Me.lblCODE.Text = "lblCODE"
		'
		'butCancel
		'
		Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.butCancel.Location = New System.Drawing.Point(413, 217)
		Me.butCancel.Name = "butCancel"
		Me.butCancel.Size = New System.Drawing.Size(120, 25)
		Me.butCancel.TabIndex = 32
		Me.butCancel.Text = "Cancel"
		Me.butCancel.UseVisualStyleBackColor = True
		'
		'butOpen
		'
		Me.butOpen.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.butOpen.Enabled = False
		Me.butOpen.Location = New System.Drawing.Point(288, 217)
		Me.butOpen.Name = "butOpen"
		Me.butOpen.Size = New System.Drawing.Size(110, 25)
		Me.butOpen.TabIndex = 31
		Me.butOpen.Text = "Open"
		Me.butOpen.UseVisualStyleBackColor = True
		'
		'lblDot2SegMixed
		'
		Me.lblDot2SegMixed.AutoSize = True
		Me.lblDot2SegMixed.Location = New System.Drawing.Point(13, 192)
		Me.lblDot2SegMixed.Name = "lblDot2SegMixed"
		Me.lblDot2SegMixed.Size = New System.Drawing.Size(87, 13)
		Me.lblDot2SegMixed.TabIndex = 36
		Me.lblDot2SegMixed.Text = "lblDot2SegMixed"
		'
		'lblDot2SegSingle
		'
		Me.lblDot2SegSingle.AutoSize = True
		Me.lblDot2SegSingle.Location = New System.Drawing.Point(12, 166)
		Me.lblDot2SegSingle.Name = "lblDot2SegSingle"
		Me.lblDot2SegSingle.Size = New System.Drawing.Size(88, 13)
		Me.lblDot2SegSingle.TabIndex = 35
		Me.lblDot2SegSingle.Text = "lblDot2SegSingle"
		'
		'genCodePolByPol
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(546, 254)
		Me.Controls.Add(Me.lblDot2SegMixed)
		Me.Controls.Add(Me.lblDot2SegSingle)
		Me.Controls.Add(Me.lblFields)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.butCancel)
		Me.Controls.Add(Me.butOpen)
		Me.Controls.Add(Me.cmbSourceTheme)
		Me.Controls.Add(Me.lblSourceTheme)
		Me.Controls.Add(Me.cmbTargetTheme)
		Me.Controls.Add(Me.lblTargetTheme)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Name = "genCodePolByPol"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "genCodePolByPol"
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents lblTargetTheme As System.Windows.Forms.Label
	Friend WithEvents cmbTargetTheme As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSourceTheme As System.Windows.Forms.ComboBox
	Friend WithEvents lblSourceTheme As System.Windows.Forms.Label
	Friend WithEvents lblFields As System.Windows.Forms.Label
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkMaskFields As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPERC As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUSERLABEL As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCODE As System.Windows.Forms.ComboBox
	Friend WithEvents lblPERC As System.Windows.Forms.Label
	Friend WithEvents lblUSERLABEL As System.Windows.Forms.Label
	Friend WithEvents lblCODE As System.Windows.Forms.Label
	Friend WithEvents butCancel As System.Windows.Forms.Button
	Friend WithEvents butOpen As System.Windows.Forms.Button
	Friend WithEvents lblDot2SegMixed As System.Windows.Forms.Label
	Friend WithEvents lblDot2SegSingle As System.Windows.Forms.Label
#End Region
End Class
