<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class velmelinOpenLegend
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
        Me.butCancel = New System.Windows.Forms.Button
        Me.butOpen = New System.Windows.Forms.Button
        Me.txtFile = New System.Windows.Forms.TextBox
        Me.lblFile = New System.Windows.Forms.Label
        Me.lblLegend = New System.Windows.Forms.Label
        Me.lstLegends = New System.Windows.Forms.ListView
        Me.LegendName = New System.Windows.Forms.ColumnHeader
        Me.NumClass = New System.Windows.Forms.ColumnHeader
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblDIAM = New System.Windows.Forms.Label
        Me.cmbDIAM = New System.Windows.Forms.ComboBox
        Me.chkMaskFields = New System.Windows.Forms.CheckBox
        Me.cmbPERC = New System.Windows.Forms.ComboBox
        Me.cmbUSERLABEL = New System.Windows.Forms.ComboBox
        Me.cmbCODE = New System.Windows.Forms.ComboBox
        Me.lblPERC = New System.Windows.Forms.Label
        Me.lblUSERLABEL = New System.Windows.Forms.Label
        Me.lblCODE = New System.Windows.Forms.Label
        Me.lblFields = New System.Windows.Forms.Label
        Me.btCreate = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.butCancel.Location = New System.Drawing.Point(343, 265)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(120, 25)
        Me.butCancel.TabIndex = 20
        Me.butCancel.Text = "Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'butOpen
        '
        Me.butOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOpen.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOpen.Enabled = False
        Me.butOpen.Location = New System.Drawing.Point(218, 265)
        Me.butOpen.Name = "butOpen"
        Me.butOpen.Size = New System.Drawing.Size(110, 25)
        Me.butOpen.TabIndex = 19
        Me.butOpen.Text = "Open"
        Me.butOpen.UseVisualStyleBackColor = True
        '
        'txtFile
        '
        Me.txtFile.Enabled = False
        Me.txtFile.Location = New System.Drawing.Point(87, 12)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(376, 20)
        Me.txtFile.TabIndex = 22
        '
        'lblFile
        '
        Me.lblFile.AutoSize = True
        Me.lblFile.Location = New System.Drawing.Point(12, 15)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(39, 13)
        Me.lblFile.TabIndex = 23
        Me.lblFile.Text = "Label1"
        '
        'lblLegend
        '
        Me.lblLegend.AutoSize = True
        Me.lblLegend.Location = New System.Drawing.Point(12, 44)
        Me.lblLegend.Name = "lblLegend"
        Me.lblLegend.Size = New System.Drawing.Size(39, 13)
        Me.lblLegend.TabIndex = 25
        Me.lblLegend.Text = "Label1"
        '
        'lstLegends
        '
        Me.lstLegends.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.LegendName, Me.NumClass})
        Me.lstLegends.FullRowSelect = True
        Me.lstLegends.GridLines = True
        Me.lstLegends.HideSelection = False
        Me.lstLegends.Location = New System.Drawing.Point(87, 44)
        Me.lstLegends.MultiSelect = False
        Me.lstLegends.Name = "lstLegends"
        Me.lstLegends.Size = New System.Drawing.Size(376, 102)
        Me.lstLegends.TabIndex = 28
        Me.lstLegends.UseCompatibleStateImageBehavior = False
        Me.lstLegends.View = System.Windows.Forms.View.Details
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblDIAM)
        Me.GroupBox1.Controls.Add(Me.cmbDIAM)
        Me.GroupBox1.Controls.Add(Me.chkMaskFields)
        Me.GroupBox1.Controls.Add(Me.cmbPERC)
        Me.GroupBox1.Controls.Add(Me.cmbUSERLABEL)
        Me.GroupBox1.Controls.Add(Me.cmbCODE)
        Me.GroupBox1.Controls.Add(Me.lblPERC)
        Me.GroupBox1.Controls.Add(Me.lblUSERLABEL)
        Me.GroupBox1.Controls.Add(Me.lblCODE)
        Me.GroupBox1.Location = New System.Drawing.Point(87, 152)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(376, 107)
        Me.GroupBox1.TabIndex = 29
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "v"
        '
        'lblDIAM
        '
        Me.lblDIAM.AutoSize = True
        Me.lblDIAM.Location = New System.Drawing.Point(256, 57)
        Me.lblDIAM.Name = "lblDIAM"
        Me.lblDIAM.Size = New System.Drawing.Size(44, 13)
        Me.lblDIAM.TabIndex = 42
        Me.lblDIAM.Text = "lblDIAM"
        '
        'cmbDIAM
        '
        Me.cmbDIAM.Enabled = False
        Me.cmbDIAM.FormattingEnabled = True
        Me.cmbDIAM.Location = New System.Drawing.Point(256, 73)
        Me.cmbDIAM.Name = "cmbDIAM"
        Me.cmbDIAM.Size = New System.Drawing.Size(110, 21)
        Me.cmbDIAM.TabIndex = 41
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
        'lblFields
        '
        Me.lblFields.AutoSize = True
        Me.lblFields.Location = New System.Drawing.Point(12, 168)
        Me.lblFields.Name = "lblFields"
        Me.lblFields.Size = New System.Drawing.Size(39, 13)
        Me.lblFields.TabIndex = 30
        Me.lblFields.Text = "Label1"
        '
        'btCreate
        '
        Me.btCreate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCreate.Enabled = False
        Me.btCreate.Location = New System.Drawing.Point(87, 265)
        Me.btCreate.Name = "btCreate"
        Me.btCreate.Size = New System.Drawing.Size(110, 25)
        Me.btCreate.TabIndex = 31
        Me.btCreate.Text = "Create attributes"
        Me.btCreate.UseVisualStyleBackColor = True
        '
        'velmelinOpenLegend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 302)
        Me.Controls.Add(Me.btCreate)
        Me.Controls.Add(Me.lblFields)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lstLegends)
        Me.Controls.Add(Me.lblLegend)
        Me.Controls.Add(Me.lblFile)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOpen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "velmelinOpenLegend"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "velmelinOpenLegend"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butOpen As System.Windows.Forms.Button
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents lblLegend As System.Windows.Forms.Label
    Friend WithEvents lstLegends As System.Windows.Forms.ListView
    Friend WithEvents LegendName As System.Windows.Forms.ColumnHeader
    Friend WithEvents NumClass As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFields As System.Windows.Forms.Label
    Friend WithEvents lblPERC As System.Windows.Forms.Label
    Friend WithEvents lblUSERLABEL As System.Windows.Forms.Label
    Friend WithEvents lblCODE As System.Windows.Forms.Label
    Friend WithEvents cmbPERC As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUSERLABEL As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCODE As System.Windows.Forms.ComboBox
    Friend WithEvents chkMaskFields As System.Windows.Forms.CheckBox
    Friend WithEvents btCreate As System.Windows.Forms.Button
    Friend WithEvents lblDIAM As System.Windows.Forms.Label
    Friend WithEvents cmbDIAM As System.Windows.Forms.ComboBox
End Class
