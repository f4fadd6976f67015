<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class velmelinLegend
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
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nodo1")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nodo0", New System.Windows.Forms.TreeNode() {TreeNode1})
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(velmelinLegend))
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nodo1")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nodo0", New System.Windows.Forms.TreeNode() {TreeNode3})
        Me.tvClasses = New System.Windows.Forms.TreeView
        Me.ilClasses = New System.Windows.Forms.ImageList(Me.components)
        Me.chkLabels = New System.Windows.Forms.CheckBox
        Me.tbLabels = New System.Windows.Forms.TrackBar
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.tsVelmelin = New System.Windows.Forms.ToolStrip
        Me.btNewGroup = New System.Windows.Forms.ToolStripButton
        Me.btEditGroup = New System.Windows.Forms.ToolStripButton
        Me.btDelGroup = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btNewClass = New System.Windows.Forms.ToolStripButton
        Me.btEditClass = New System.Windows.Forms.ToolStripButton
        Me.btClassChangeGroup = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btTemplateDel = New System.Windows.Forms.ToolStripButton
        Me.cmbChangeGroup = New System.Windows.Forms.ComboBox
        Me.TabBottom = New System.Windows.Forms.TabControl
        Me.TabDetails = New System.Windows.Forms.TabPage
        Me.tvMods = New System.Windows.Forms.TreeView
        Me.wbClass = New System.Windows.Forms.WebBrowser
        Me.btGraphClass = New System.Windows.Forms.Button
        Me.btGraphAll = New System.Windows.Forms.Button
        Me.txt1 = New System.Windows.Forms.TextBox
        Me.lbl4 = New System.Windows.Forms.Label
        Me.txt4 = New System.Windows.Forms.TextBox
        Me.lbl3 = New System.Windows.Forms.Label
        Me.txt3 = New System.Windows.Forms.TextBox
        Me.lbl2 = New System.Windows.Forms.Label
        Me.lbl1 = New System.Windows.Forms.Label
        Me.TabRecent = New System.Windows.Forms.TabPage
        Me.tvRecentClasses = New System.Windows.Forms.TreeView
        Me.TabCustomize = New System.Windows.Forms.TabPage
        Me.cmbPalette = New System.Windows.Forms.ComboBox
        Me.picBorder = New System.Windows.Forms.PictureBox
        Me.btBorder = New System.Windows.Forms.Button
        Me.btBorderColors = New System.Windows.Forms.Button
        Me.tbBorder = New System.Windows.Forms.TrackBar
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.tbLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsVelmelin.SuspendLayout()
        Me.TabBottom.SuspendLayout()
        Me.TabDetails.SuspendLayout()
        Me.TabRecent.SuspendLayout()
        Me.TabCustomize.SuspendLayout()
        CType(Me.picBorder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbBorder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tvClasses
        '
        Me.tvClasses.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvClasses.CheckBoxes = True
        Me.tvClasses.FullRowSelect = True
        Me.tvClasses.ImageIndex = 0
        Me.tvClasses.ImageList = Me.ilClasses
        Me.tvClasses.ItemHeight = 18
        Me.tvClasses.Location = New System.Drawing.Point(4, 35)
        Me.tvClasses.Name = "tvClasses"
        TreeNode1.Name = "Nodo1"
        TreeNode1.Text = "Nodo1"
        TreeNode2.Name = "Nodo0"
        TreeNode2.Text = "Nodo0"
        Me.tvClasses.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode2})
        Me.tvClasses.SelectedImageIndex = 0
        Me.tvClasses.Size = New System.Drawing.Size(323, 191)
        Me.tvClasses.TabIndex = 1
        Me.tvClasses.TabStop = False
        '
        'ilClasses
        '
        Me.ilClasses.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilClasses.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilClasses.TransparentColor = System.Drawing.Color.Transparent
        '
        'chkLabels
        '
        Me.chkLabels.AutoSize = True
        Me.chkLabels.Location = New System.Drawing.Point(187, 10)
        Me.chkLabels.Name = "chkLabels"
        Me.chkLabels.Size = New System.Drawing.Size(75, 17)
        Me.chkLabels.TabIndex = 0
        Me.chkLabels.Text = "chkLabels"
        Me.chkLabels.UseVisualStyleBackColor = True
        '
        'tbLabels
        '
        Me.tbLabels.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbLabels.Location = New System.Drawing.Point(263, 8)
        Me.tbLabels.Maximum = 20
        Me.tbLabels.Minimum = 1
        Me.tbLabels.Name = "tbLabels"
        Me.tbLabels.Size = New System.Drawing.Size(64, 45)
        Me.tbLabels.TabIndex = 1
        Me.tbLabels.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbLabels.Value = 2
        '
        'tsVelmelin
        '
        Me.tsVelmelin.Dock = System.Windows.Forms.DockStyle.None
        Me.tsVelmelin.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsVelmelin.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btNewGroup, Me.btEditGroup, Me.btDelGroup, Me.ToolStripSeparator1, Me.btNewClass, Me.btEditClass, Me.btClassChangeGroup, Me.ToolStripSeparator2, Me.btTemplateDel})
        Me.tsVelmelin.Location = New System.Drawing.Point(4, 5)
        Me.tsVelmelin.Name = "tsVelmelin"
        Me.tsVelmelin.Size = New System.Drawing.Size(176, 25)
        Me.tsVelmelin.TabIndex = 26
        '
        'btNewGroup
        '
        Me.btNewGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btNewGroup.Image = CType(resources.GetObject("btNewGroup.Image"), System.Drawing.Image)
        Me.btNewGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btNewGroup.Name = "btNewGroup"
        Me.btNewGroup.Size = New System.Drawing.Size(23, 22)
        Me.btNewGroup.Text = "btNewGroup"
        '
        'btEditGroup
        '
        Me.btEditGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btEditGroup.Enabled = False
        Me.btEditGroup.Image = Global.BralaRo.My.Resources.Resources.VelmelinGroupEdit
        Me.btEditGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btEditGroup.Name = "btEditGroup"
        Me.btEditGroup.Size = New System.Drawing.Size(23, 22)
        Me.btEditGroup.Text = "btEditGroup"
        '
        'btDelGroup
        '
        Me.btDelGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btDelGroup.Enabled = False
        Me.btDelGroup.Image = Global.BralaRo.My.Resources.Resources.VelmelinGroupDel
        Me.btDelGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btDelGroup.Name = "btDelGroup"
        Me.btDelGroup.Size = New System.Drawing.Size(23, 22)
        Me.btDelGroup.Text = "btDelGroup"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btNewClass
        '
        Me.btNewClass.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btNewClass.Image = Global.BralaRo.My.Resources.Resources.VelmelinClassNew
        Me.btNewClass.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btNewClass.Name = "btNewClass"
        Me.btNewClass.Size = New System.Drawing.Size(23, 22)
        Me.btNewClass.Text = "btNewClass"
        '
        'btEditClass
        '
        Me.btEditClass.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btEditClass.Enabled = False
        Me.btEditClass.Image = Global.BralaRo.My.Resources.Resources.VelmelinClassEdit
        Me.btEditClass.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btEditClass.Name = "btEditClass"
        Me.btEditClass.Size = New System.Drawing.Size(23, 22)
        Me.btEditClass.Text = "btEditClass"
        '
        'btClassChangeGroup
        '
        Me.btClassChangeGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btClassChangeGroup.Enabled = False
        Me.btClassChangeGroup.Image = Global.BralaRo.My.Resources.Resources.VelmelinClassChangeGroup
        Me.btClassChangeGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btClassChangeGroup.Name = "btClassChangeGroup"
        Me.btClassChangeGroup.Size = New System.Drawing.Size(23, 22)
        Me.btClassChangeGroup.Text = "btClassChangeGroup"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btTemplateDel
        '
        Me.btTemplateDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btTemplateDel.Enabled = False
        Me.btTemplateDel.Image = Global.BralaRo.My.Resources.Resources.VelmelinClassDel
        Me.btTemplateDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btTemplateDel.Name = "btTemplateDel"
        Me.btTemplateDel.Size = New System.Drawing.Size(23, 22)
        Me.btTemplateDel.Text = "btTemplateDel"
        Me.btTemplateDel.ToolTipText = "btTemplateDel"
        '
        'cmbChangeGroup
        '
        Me.cmbChangeGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbChangeGroup.FormattingEnabled = True
        Me.cmbChangeGroup.Location = New System.Drawing.Point(129, 12)
        Me.cmbChangeGroup.Name = "cmbChangeGroup"
        Me.cmbChangeGroup.Size = New System.Drawing.Size(191, 21)
        Me.cmbChangeGroup.TabIndex = 28
        Me.cmbChangeGroup.Visible = False
        '
        'TabBottom
        '
        Me.TabBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabBottom.Controls.Add(Me.TabRecent)
        Me.TabBottom.Controls.Add(Me.TabDetails)
        Me.TabBottom.Controls.Add(Me.TabCustomize)
        Me.TabBottom.Location = New System.Drawing.Point(4, 232)
        Me.TabBottom.Name = "TabBottom"
        Me.TabBottom.SelectedIndex = 0
        Me.TabBottom.Size = New System.Drawing.Size(323, 183)
        Me.TabBottom.TabIndex = 29
        '
        'TabDetails
        '
        Me.TabDetails.BackColor = System.Drawing.Color.Transparent
        Me.TabDetails.Controls.Add(Me.tvMods)
        Me.TabDetails.Controls.Add(Me.wbClass)
        Me.TabDetails.Controls.Add(Me.btGraphClass)
        Me.TabDetails.Controls.Add(Me.btGraphAll)
        Me.TabDetails.Controls.Add(Me.txt1)
        Me.TabDetails.Controls.Add(Me.lbl4)
        Me.TabDetails.Controls.Add(Me.txt4)
        Me.TabDetails.Controls.Add(Me.lbl3)
        Me.TabDetails.Controls.Add(Me.txt3)
        Me.TabDetails.Controls.Add(Me.lbl2)
        Me.TabDetails.Controls.Add(Me.lbl1)
        Me.TabDetails.Location = New System.Drawing.Point(4, 22)
        Me.TabDetails.Name = "TabDetails"
        Me.TabDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDetails.Size = New System.Drawing.Size(315, 157)
        Me.TabDetails.TabIndex = 0
        Me.TabDetails.Text = "TabDetails"
        Me.TabDetails.UseVisualStyleBackColor = True
        '
        'tvMods
        '
        Me.tvMods.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvMods.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tvMods.FullRowSelect = True
        Me.tvMods.Location = New System.Drawing.Point(126, 32)
        Me.tvMods.Name = "tvMods"
        Me.tvMods.ShowNodeToolTips = True
        Me.tvMods.Size = New System.Drawing.Size(181, 65)
        Me.tvMods.TabIndex = 57
        '
        'wbClass
        '
        Me.wbClass.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wbClass.Location = New System.Drawing.Point(126, 32)
        Me.wbClass.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbClass.Name = "wbClass"
        Me.wbClass.Size = New System.Drawing.Size(181, 65)
        Me.wbClass.TabIndex = 22
        '
        'btGraphClass
        '
        Me.btGraphClass.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btGraphClass.BackColor = System.Drawing.SystemColors.Control
        Me.btGraphClass.Image = CType(resources.GetObject("btGraphClass.Image"), System.Drawing.Image)
        Me.btGraphClass.Location = New System.Drawing.Point(243, 6)
        Me.btGraphClass.Name = "btGraphClass"
        Me.btGraphClass.Size = New System.Drawing.Size(31, 20)
        Me.btGraphClass.TabIndex = 21
        Me.btGraphClass.TabStop = False
        Me.btGraphClass.UseVisualStyleBackColor = False
        '
        'btGraphAll
        '
        Me.btGraphAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btGraphAll.Image = CType(resources.GetObject("btGraphAll.Image"), System.Drawing.Image)
        Me.btGraphAll.Location = New System.Drawing.Point(276, 6)
        Me.btGraphAll.Name = "btGraphAll"
        Me.btGraphAll.Size = New System.Drawing.Size(31, 20)
        Me.btGraphAll.TabIndex = 20
        Me.btGraphAll.TabStop = False
        Me.btGraphAll.UseVisualStyleBackColor = True
        '
        'txt1
        '
        Me.txt1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt1.Location = New System.Drawing.Point(126, 6)
        Me.txt1.Name = "txt1"
        Me.txt1.ReadOnly = True
        Me.txt1.Size = New System.Drawing.Size(111, 20)
        Me.txt1.TabIndex = 13
        '
        'lbl4
        '
        Me.lbl4.AutoSize = True
        Me.lbl4.Location = New System.Drawing.Point(6, 132)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(23, 13)
        Me.lbl4.TabIndex = 12
        Me.lbl4.Text = "lbl4"
        '
        'txt4
        '
        Me.txt4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt4.Location = New System.Drawing.Point(126, 129)
        Me.txt4.Name = "txt4"
        Me.txt4.ReadOnly = True
        Me.txt4.Size = New System.Drawing.Size(181, 20)
        Me.txt4.TabIndex = 18
        '
        'lbl3
        '
        Me.lbl3.AutoSize = True
        Me.lbl3.Location = New System.Drawing.Point(6, 106)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(23, 13)
        Me.lbl3.TabIndex = 14
        Me.lbl3.Text = "lbl3"
        '
        'txt3
        '
        Me.txt3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt3.Location = New System.Drawing.Point(126, 103)
        Me.txt3.Name = "txt3"
        Me.txt3.ReadOnly = True
        Me.txt3.Size = New System.Drawing.Size(181, 20)
        Me.txt3.TabIndex = 17
        '
        'lbl2
        '
        Me.lbl2.AutoSize = True
        Me.lbl2.Location = New System.Drawing.Point(6, 35)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(23, 13)
        Me.lbl2.TabIndex = 16
        Me.lbl2.Text = "lbl2"
        '
        'lbl1
        '
        Me.lbl1.AutoSize = True
        Me.lbl1.Location = New System.Drawing.Point(6, 9)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(23, 13)
        Me.lbl1.TabIndex = 19
        Me.lbl1.Text = "lbl1"
        '
        'TabRecent
        '
        Me.TabRecent.BackColor = System.Drawing.Color.Transparent
        Me.TabRecent.Controls.Add(Me.tvRecentClasses)
        Me.TabRecent.Location = New System.Drawing.Point(4, 22)
        Me.TabRecent.Name = "TabRecent"
        Me.TabRecent.Padding = New System.Windows.Forms.Padding(3)
        Me.TabRecent.Size = New System.Drawing.Size(315, 157)
        Me.TabRecent.TabIndex = 1
        Me.TabRecent.Text = "TabRecent"
        Me.TabRecent.UseVisualStyleBackColor = True
        '
        'tvRecentClasses
        '
        Me.tvRecentClasses.BackColor = System.Drawing.SystemColors.Control
        Me.tvRecentClasses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvRecentClasses.FullRowSelect = True
        Me.tvRecentClasses.ImageIndex = 0
        Me.tvRecentClasses.ImageList = Me.ilClasses
        Me.tvRecentClasses.ItemHeight = 18
        Me.tvRecentClasses.Location = New System.Drawing.Point(3, 3)
        Me.tvRecentClasses.Name = "tvRecentClasses"
        TreeNode3.Name = "Nodo1"
        TreeNode3.Text = "Nodo1"
        TreeNode4.Name = "Nodo0"
        TreeNode4.Text = "Nodo0"
        Me.tvRecentClasses.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode4})
        Me.tvRecentClasses.SelectedImageIndex = 0
        Me.tvRecentClasses.Size = New System.Drawing.Size(309, 151)
        Me.tvRecentClasses.TabIndex = 3
        Me.tvRecentClasses.TabStop = False
        '
        'TabCustomize
        '
        Me.TabCustomize.BackColor = System.Drawing.Color.Transparent
        Me.TabCustomize.Controls.Add(Me.cmbPalette)
        Me.TabCustomize.Controls.Add(Me.picBorder)
        Me.TabCustomize.Controls.Add(Me.btBorder)
        Me.TabCustomize.Controls.Add(Me.btBorderColors)
        Me.TabCustomize.Controls.Add(Me.tbBorder)
        Me.TabCustomize.Location = New System.Drawing.Point(4, 22)
        Me.TabCustomize.Name = "TabCustomize"
        Me.TabCustomize.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCustomize.Size = New System.Drawing.Size(315, 157)
        Me.TabCustomize.TabIndex = 2
        Me.TabCustomize.Text = "TabCustomize"
        Me.TabCustomize.UseVisualStyleBackColor = True
        '
        'cmbPalette
        '
        Me.cmbPalette.FormattingEnabled = True
        Me.cmbPalette.Location = New System.Drawing.Point(128, 37)
        Me.cmbPalette.Name = "cmbPalette"
        Me.cmbPalette.Size = New System.Drawing.Size(135, 21)
        Me.cmbPalette.TabIndex = 24
        '
        'picBorder
        '
        Me.picBorder.BackColor = System.Drawing.Color.Black
        Me.picBorder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picBorder.Location = New System.Drawing.Point(73, 37)
        Me.picBorder.Name = "picBorder"
        Me.picBorder.Size = New System.Drawing.Size(43, 21)
        Me.picBorder.TabIndex = 25
        Me.picBorder.TabStop = False
        '
        'btBorder
        '
        Me.btBorder.Location = New System.Drawing.Point(6, 6)
        Me.btBorder.Name = "btBorder"
        Me.btBorder.Size = New System.Drawing.Size(110, 28)
        Me.btBorder.TabIndex = 22
        Me.btBorder.TabStop = False
        Me.btBorder.Text = "btBorder"
        Me.btBorder.UseVisualStyleBackColor = True
        '
        'btBorderColors
        '
        Me.btBorderColors.Location = New System.Drawing.Point(128, 6)
        Me.btBorderColors.Name = "btBorderColors"
        Me.btBorderColors.Size = New System.Drawing.Size(135, 28)
        Me.btBorderColors.TabIndex = 23
        Me.btBorderColors.TabStop = False
        Me.btBorderColors.Text = "btBorderColors"
        Me.btBorderColors.UseVisualStyleBackColor = True
        '
        'tbBorder
        '
        Me.tbBorder.LargeChange = 3
        Me.tbBorder.Location = New System.Drawing.Point(6, 37)
        Me.tbBorder.Maximum = 9
        Me.tbBorder.Name = "tbBorder"
        Me.tbBorder.Size = New System.Drawing.Size(61, 45)
        Me.tbBorder.TabIndex = 21
        Me.tbBorder.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbBorder.Value = 1
        '
        'velmelinLegend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(332, 418)
        Me.Controls.Add(Me.TabBottom)
        Me.Controls.Add(Me.cmbChangeGroup)
        Me.Controls.Add(Me.tsVelmelin)
        Me.Controls.Add(Me.tvClasses)
        Me.Controls.Add(Me.tbLabels)
        Me.Controls.Add(Me.chkLabels)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(340, 355)
        Me.Name = "velmelinLegend"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "velmelinLegend"
        CType(Me.tbLabels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsVelmelin.ResumeLayout(False)
        Me.tsVelmelin.PerformLayout()
        Me.TabBottom.ResumeLayout(False)
        Me.TabDetails.ResumeLayout(False)
        Me.TabDetails.PerformLayout()
        Me.TabRecent.ResumeLayout(False)
        Me.TabCustomize.ResumeLayout(False)
        Me.TabCustomize.PerformLayout()
        CType(Me.picBorder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbBorder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tvClasses As System.Windows.Forms.TreeView
    Friend WithEvents ilClasses As System.Windows.Forms.ImageList
    Friend WithEvents chkLabels As System.Windows.Forms.CheckBox
    Friend WithEvents tbLabels As System.Windows.Forms.TrackBar
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents tsVelmelin As System.Windows.Forms.ToolStrip
    Friend WithEvents btNewGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents btDelGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents btEditGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btNewClass As System.Windows.Forms.ToolStripButton
    Friend WithEvents btEditClass As System.Windows.Forms.ToolStripButton
    Friend WithEvents btClassChangeGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmbChangeGroup As System.Windows.Forms.ComboBox
    Friend WithEvents TabBottom As System.Windows.Forms.TabControl
    Friend WithEvents TabDetails As System.Windows.Forms.TabPage
    Friend WithEvents TabRecent As System.Windows.Forms.TabPage
    Friend WithEvents tvRecentClasses As System.Windows.Forms.TreeView
    Friend WithEvents TabCustomize As System.Windows.Forms.TabPage
    Friend WithEvents btGraphClass As System.Windows.Forms.Button
    Friend WithEvents btGraphAll As System.Windows.Forms.Button
    Friend WithEvents txt1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents txt4 As System.Windows.Forms.TextBox
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents txt3 As System.Windows.Forms.TextBox
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents cmbPalette As System.Windows.Forms.ComboBox
    Friend WithEvents picBorder As System.Windows.Forms.PictureBox
    Friend WithEvents btBorder As System.Windows.Forms.Button
    Friend WithEvents btBorderColors As System.Windows.Forms.Button
    Friend WithEvents tbBorder As System.Windows.Forms.TrackBar
    Friend WithEvents wbClass As System.Windows.Forms.WebBrowser
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tvMods As System.Windows.Forms.TreeView
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btTemplateDel As System.Windows.Forms.ToolStripButton
End Class
