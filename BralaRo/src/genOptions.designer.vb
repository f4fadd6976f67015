Partial Class genOptions
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabGeneral = New System.Windows.Forms.TabPage
        Me.grpWindowSyncro = New System.Windows.Forms.GroupBox
        Me.radioSyncroFull = New System.Windows.Forms.RadioButton
        Me.radioSyncroCenter = New System.Windows.Forms.RadioButton
        Me.radioSyncroNo = New System.Windows.Forms.RadioButton
        Me.grpEnvironment = New System.Windows.Forms.GroupBox
        Me.picBackColor = New System.Windows.Forms.PictureBox
        Me.lblWinAlpha = New System.Windows.Forms.Label
        Me.sldWinAlpha = New System.Windows.Forms.TrackBar
        Me.chkListGeneral = New System.Windows.Forms.CheckedListBox
        Me.chkShowTooltipsRaster = New System.Windows.Forms.CheckBox
        Me.lblShowTooltipsRaster = New System.Windows.Forms.Label
        Me.chkShowTooltips = New System.Windows.Forms.CheckBox
        Me.lblShowTooltips = New System.Windows.Forms.Label
        Me.lblBackColor = New System.Windows.Forms.Label
        Me.chkShowBars = New System.Windows.Forms.CheckBox
        Me.lblShowBars = New System.Windows.Forms.Label
        Me.grpSelection = New System.Windows.Forms.GroupBox
        Me.chkShowBoundWindow = New System.Windows.Forms.CheckBox
        Me.lblShowBoundWindow = New System.Windows.Forms.Label
        Me.lblSelSize = New System.Windows.Forms.Label
        Me.sldOutlineSelSize = New System.Windows.Forms.TrackBar
        Me.sldRubberSize = New System.Windows.Forms.TrackBar
        Me.radioTransparent = New System.Windows.Forms.RadioButton
        Me.lblRubberSize = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.radioOutline = New System.Windows.Forms.RadioButton
        Me.radioFill = New System.Windows.Forms.RadioButton
        Me.picSelectionColor = New System.Windows.Forms.PictureBox
        Me.lblSelectionColor = New System.Windows.Forms.Label
        Me.TabMainToolbar = New System.Windows.Forms.TabPage
        Me.chkToolbarSymbologyType = New System.Windows.Forms.CheckBox
        Me.btResetToolbar = New System.Windows.Forms.Button
        Me.chkToolbarSettings = New System.Windows.Forms.CheckBox
        Me.chkToolbarWindows = New System.Windows.Forms.CheckBox
        Me.chkToolbarMeasure = New System.Windows.Forms.CheckBox
        Me.chkToolbarClipboard = New System.Windows.Forms.CheckBox
        Me.chkToolbarTable = New System.Windows.Forms.CheckBox
        Me.TabActionsTree = New System.Windows.Forms.TabPage
        Me.lstActions = New System.Windows.Forms.ListView
        Me.btDel = New System.Windows.Forms.Button
        Me.btMoveUp = New System.Windows.Forms.Button
        Me.btMoveDown = New System.Windows.Forms.Button
        Me.btResetActionsTree = New System.Windows.Forms.Button
        Me.lblActionsTree = New System.Windows.Forms.Label
        Me.TabLegends = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.chkStandardSingle = New System.Windows.Forms.CheckBox
        Me.lblStandardSingle = New System.Windows.Forms.Label
        Me.chkVelmelinSingle = New System.Windows.Forms.CheckBox
        Me.lblVelmelinSingle = New System.Windows.Forms.Label
        Me.chkVelmelinMultiple = New System.Windows.Forms.CheckBox
        Me.lblVelmelinMultiple = New System.Windows.Forms.Label
        Me.lvLegendSettings = New System.Windows.Forms.ListView
        Me.radioView3 = New System.Windows.Forms.RadioButton
        Me.radioView2 = New System.Windows.Forms.RadioButton
        Me.radioView1 = New System.Windows.Forms.RadioButton
        Me.radioView0 = New System.Windows.Forms.RadioButton
        Me.btResetLegendTheme = New System.Windows.Forms.Button
        Me.btResetLegend = New System.Windows.Forms.Button
        Me.TabSpecific = New System.Windows.Forms.TabPage
        Me.grpAdvancedTools = New System.Windows.Forms.GroupBox
        Me.chkAllowNormalSymbEditWhenVelmelinIsSet = New System.Windows.Forms.CheckBox
        Me.lblAllowNormalSymbEditWhenVelmelinIsSet = New System.Windows.Forms.Label
        Me.chkVelmelinAllowSymbEditing = New System.Windows.Forms.CheckBox
        Me.lblVelmelinAllowSymbEditing = New System.Windows.Forms.Label
        Me.chkVelmelinShowWinTools = New System.Windows.Forms.CheckBox
        Me.lblVelmelinShowWinTools = New System.Windows.Forms.Label
        Me.grDot2Pol = New System.Windows.Forms.GroupBox
        Me.sldMinMixed = New System.Windows.Forms.TrackBar
        Me.lblDot2SegMixed = New System.Windows.Forms.Label
        Me.sldMinSingle = New System.Windows.Forms.TrackBar
        Me.lblDot2SegSingle = New System.Windows.Forms.Label
        Me.btCancel = New System.Windows.Forms.Button
        Me.btReset = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.TabControl1.SuspendLayout()
        Me.TabGeneral.SuspendLayout()
        Me.grpWindowSyncro.SuspendLayout()
        Me.grpEnvironment.SuspendLayout()
        CType(Me.picBackColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sldWinAlpha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSelection.SuspendLayout()
        CType(Me.sldOutlineSelSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sldRubberSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.picSelectionColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabMainToolbar.SuspendLayout()
        Me.TabActionsTree.SuspendLayout()
        Me.TabLegends.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabSpecific.SuspendLayout()
        Me.grpAdvancedTools.SuspendLayout()
        Me.grDot2Pol.SuspendLayout()
        CType(Me.sldMinMixed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sldMinSingle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabGeneral)
        Me.TabControl1.Controls.Add(Me.TabMainToolbar)
        Me.TabControl1.Controls.Add(Me.TabActionsTree)
        Me.TabControl1.Controls.Add(Me.TabLegends)
        Me.TabControl1.Controls.Add(Me.TabSpecific)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(598, 315)
        Me.TabControl1.TabIndex = 0
        '
        'TabGeneral
        '
        Me.TabGeneral.BackColor = System.Drawing.SystemColors.Control
        Me.TabGeneral.Controls.Add(Me.grpWindowSyncro)
        Me.TabGeneral.Controls.Add(Me.grpEnvironment)
        Me.TabGeneral.Controls.Add(Me.grpSelection)
        Me.TabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.TabGeneral.Name = "TabGeneral"
        Me.TabGeneral.Size = New System.Drawing.Size(590, 289)
        Me.TabGeneral.TabIndex = 1
        Me.TabGeneral.Text = "TabGeneral"
        '
        'grpWindowSyncro
        '
        Me.grpWindowSyncro.Controls.Add(Me.radioSyncroFull)
        Me.grpWindowSyncro.Controls.Add(Me.radioSyncroCenter)
        Me.grpWindowSyncro.Controls.Add(Me.radioSyncroNo)
        Me.grpWindowSyncro.Location = New System.Drawing.Point(8, 143)
        Me.grpWindowSyncro.Name = "grpWindowSyncro"
        Me.grpWindowSyncro.Size = New System.Drawing.Size(574, 45)
        Me.grpWindowSyncro.TabIndex = 31
        Me.grpWindowSyncro.TabStop = False
        Me.grpWindowSyncro.Text = "grpWindowSyncro"
        '
        'radioSyncroFull
        '
        Me.radioSyncroFull.AutoSize = True
        Me.radioSyncroFull.Location = New System.Drawing.Point(423, 19)
        Me.radioSyncroFull.Name = "radioSyncroFull"
        Me.radioSyncroFull.Size = New System.Drawing.Size(97, 17)
        Me.radioSyncroFull.TabIndex = 6
        Me.radioSyncroFull.Text = "radioSyncroFull"
        Me.radioSyncroFull.UseVisualStyleBackColor = True
        '
        'radioSyncroCenter
        '
        Me.radioSyncroCenter.AutoSize = True
        Me.radioSyncroCenter.Location = New System.Drawing.Point(203, 19)
        Me.radioSyncroCenter.Name = "radioSyncroCenter"
        Me.radioSyncroCenter.Size = New System.Drawing.Size(112, 17)
        Me.radioSyncroCenter.TabIndex = 5
        Me.radioSyncroCenter.Text = "radioSyncroCenter"
        Me.radioSyncroCenter.UseVisualStyleBackColor = True
        '
        'radioSyncroNo
        '
        Me.radioSyncroNo.AutoSize = True
        Me.radioSyncroNo.Location = New System.Drawing.Point(10, 19)
        Me.radioSyncroNo.Name = "radioSyncroNo"
        Me.radioSyncroNo.Size = New System.Drawing.Size(95, 17)
        Me.radioSyncroNo.TabIndex = 4
        Me.radioSyncroNo.Text = "radioSyncroNo"
        Me.radioSyncroNo.UseVisualStyleBackColor = True
        '
        'grpEnvironment
        '
        Me.grpEnvironment.Controls.Add(Me.picBackColor)
        Me.grpEnvironment.Controls.Add(Me.lblWinAlpha)
        Me.grpEnvironment.Controls.Add(Me.sldWinAlpha)
        Me.grpEnvironment.Controls.Add(Me.chkListGeneral)
        Me.grpEnvironment.Controls.Add(Me.chkShowTooltipsRaster)
        Me.grpEnvironment.Controls.Add(Me.lblShowTooltipsRaster)
        Me.grpEnvironment.Controls.Add(Me.chkShowTooltips)
        Me.grpEnvironment.Controls.Add(Me.lblShowTooltips)
        Me.grpEnvironment.Controls.Add(Me.lblBackColor)
        Me.grpEnvironment.Controls.Add(Me.chkShowBars)
        Me.grpEnvironment.Controls.Add(Me.lblShowBars)
        Me.grpEnvironment.Location = New System.Drawing.Point(8, 7)
        Me.grpEnvironment.Name = "grpEnvironment"
        Me.grpEnvironment.Size = New System.Drawing.Size(574, 130)
        Me.grpEnvironment.TabIndex = 30
        Me.grpEnvironment.TabStop = False
        Me.grpEnvironment.Text = "grpEnvironment"
        '
        'picBackColor
        '
        Me.picBackColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picBackColor.Location = New System.Drawing.Point(238, 100)
        Me.picBackColor.Name = "picBackColor"
        Me.picBackColor.Size = New System.Drawing.Size(99, 25)
        Me.picBackColor.TabIndex = 31
        Me.picBackColor.TabStop = False
        '
        'lblWinAlpha
        '
        Me.lblWinAlpha.AutoSize = True
        Me.lblWinAlpha.Location = New System.Drawing.Point(7, 75)
        Me.lblWinAlpha.Name = "lblWinAlpha"
        Me.lblWinAlpha.Size = New System.Drawing.Size(63, 13)
        Me.lblWinAlpha.TabIndex = 37
        Me.lblWinAlpha.Text = "lblWinAlpha"
        '
        'sldWinAlpha
        '
        Me.sldWinAlpha.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sldWinAlpha.LargeChange = 10
        Me.sldWinAlpha.Location = New System.Drawing.Point(232, 68)
        Me.sldWinAlpha.Maximum = 100
        Me.sldWinAlpha.Minimum = 1
        Me.sldWinAlpha.Name = "sldWinAlpha"
        Me.sldWinAlpha.Size = New System.Drawing.Size(113, 45)
        Me.sldWinAlpha.TabIndex = 36
        Me.sldWinAlpha.TickFrequency = 10
        Me.sldWinAlpha.Value = 70
        '
        'chkListGeneral
        '
        Me.chkListGeneral.FormattingEnabled = True
        Me.chkListGeneral.Location = New System.Drawing.Point(165, 22)
        Me.chkListGeneral.Name = "chkListGeneral"
        Me.chkListGeneral.Size = New System.Drawing.Size(58, 34)
        Me.chkListGeneral.TabIndex = 35
        Me.chkListGeneral.Visible = False
        '
        'chkShowTooltipsRaster
        '
        Me.chkShowTooltipsRaster.AutoSize = True
        Me.chkShowTooltipsRaster.Location = New System.Drawing.Point(238, 48)
        Me.chkShowTooltipsRaster.Name = "chkShowTooltipsRaster"
        Me.chkShowTooltipsRaster.Size = New System.Drawing.Size(15, 14)
        Me.chkShowTooltipsRaster.TabIndex = 28
        Me.chkShowTooltipsRaster.UseVisualStyleBackColor = True
        '
        'lblShowTooltipsRaster
        '
        Me.lblShowTooltipsRaster.AutoSize = True
        Me.lblShowTooltipsRaster.Location = New System.Drawing.Point(259, 48)
        Me.lblShowTooltipsRaster.Name = "lblShowTooltipsRaster"
        Me.lblShowTooltipsRaster.Size = New System.Drawing.Size(112, 13)
        Me.lblShowTooltipsRaster.TabIndex = 33
        Me.lblShowTooltipsRaster.Text = "lblShowTooltipsRaster"
        '
        'chkShowTooltips
        '
        Me.chkShowTooltips.AutoSize = True
        Me.chkShowTooltips.Location = New System.Drawing.Point(238, 22)
        Me.chkShowTooltips.Name = "chkShowTooltips"
        Me.chkShowTooltips.Size = New System.Drawing.Size(15, 14)
        Me.chkShowTooltips.TabIndex = 27
        Me.chkShowTooltips.UseVisualStyleBackColor = True
        '
        'lblShowTooltips
        '
        Me.lblShowTooltips.AutoSize = True
        Me.lblShowTooltips.Location = New System.Drawing.Point(259, 22)
        Me.lblShowTooltips.Name = "lblShowTooltips"
        Me.lblShowTooltips.Size = New System.Drawing.Size(81, 13)
        Me.lblShowTooltips.TabIndex = 32
        Me.lblShowTooltips.Text = "lblShowTooltips"
        '
        'lblBackColor
        '
        Me.lblBackColor.AutoSize = True
        Me.lblBackColor.Location = New System.Drawing.Point(7, 104)
        Me.lblBackColor.Name = "lblBackColor"
        Me.lblBackColor.Size = New System.Drawing.Size(66, 13)
        Me.lblBackColor.TabIndex = 30
        Me.lblBackColor.Text = "lblBackColor"
        '
        'chkShowBars
        '
        Me.chkShowBars.AutoSize = True
        Me.chkShowBars.Location = New System.Drawing.Point(10, 22)
        Me.chkShowBars.Name = "chkShowBars"
        Me.chkShowBars.Size = New System.Drawing.Size(15, 14)
        Me.chkShowBars.TabIndex = 21
        Me.chkShowBars.UseVisualStyleBackColor = True
        '
        'lblShowBars
        '
        Me.lblShowBars.AutoSize = True
        Me.lblShowBars.Location = New System.Drawing.Point(31, 22)
        Me.lblShowBars.Name = "lblShowBars"
        Me.lblShowBars.Size = New System.Drawing.Size(65, 13)
        Me.lblShowBars.TabIndex = 22
        Me.lblShowBars.Text = "lblShowBars"
        '
        'grpSelection
        '
        Me.grpSelection.Controls.Add(Me.chkShowBoundWindow)
        Me.grpSelection.Controls.Add(Me.lblShowBoundWindow)
        Me.grpSelection.Controls.Add(Me.lblSelSize)
        Me.grpSelection.Controls.Add(Me.sldOutlineSelSize)
        Me.grpSelection.Controls.Add(Me.sldRubberSize)
        Me.grpSelection.Controls.Add(Me.radioTransparent)
        Me.grpSelection.Controls.Add(Me.lblRubberSize)
        Me.grpSelection.Controls.Add(Me.Panel1)
        Me.grpSelection.Controls.Add(Me.picSelectionColor)
        Me.grpSelection.Controls.Add(Me.lblSelectionColor)
        Me.grpSelection.Location = New System.Drawing.Point(8, 194)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(574, 88)
        Me.grpSelection.TabIndex = 29
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "grpSelection"
        '
        'chkShowBoundWindow
        '
        Me.chkShowBoundWindow.AutoSize = True
        Me.chkShowBoundWindow.Location = New System.Drawing.Point(352, 48)
        Me.chkShowBoundWindow.Name = "chkShowBoundWindow"
        Me.chkShowBoundWindow.Size = New System.Drawing.Size(15, 14)
        Me.chkShowBoundWindow.TabIndex = 27
        Me.chkShowBoundWindow.UseVisualStyleBackColor = True
        '
        'lblShowBoundWindow
        '
        Me.lblShowBoundWindow.AutoSize = True
        Me.lblShowBoundWindow.Location = New System.Drawing.Point(373, 48)
        Me.lblShowBoundWindow.Name = "lblShowBoundWindow"
        Me.lblShowBoundWindow.Size = New System.Drawing.Size(114, 13)
        Me.lblShowBoundWindow.TabIndex = 28
        Me.lblShowBoundWindow.Text = "lblShowBoundWindow"
        '
        'lblSelSize
        '
        Me.lblSelSize.AutoSize = True
        Me.lblSelSize.Location = New System.Drawing.Point(484, 22)
        Me.lblSelSize.Name = "lblSelSize"
        Me.lblSelSize.Size = New System.Drawing.Size(52, 13)
        Me.lblSelSize.TabIndex = 26
        Me.lblSelSize.Text = "lblSelSize"
        '
        'sldOutlineSelSize
        '
        Me.sldOutlineSelSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sldOutlineSelSize.LargeChange = 1
        Me.sldOutlineSelSize.Location = New System.Drawing.Point(524, 14)
        Me.sldOutlineSelSize.Maximum = 3
        Me.sldOutlineSelSize.Minimum = 1
        Me.sldOutlineSelSize.Name = "sldOutlineSelSize"
        Me.sldOutlineSelSize.Size = New System.Drawing.Size(44, 45)
        Me.sldOutlineSelSize.TabIndex = 25
        Me.sldOutlineSelSize.Value = 2
        '
        'sldRubberSize
        '
        Me.sldRubberSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sldRubberSize.Location = New System.Drawing.Point(227, 42)
        Me.sldRubberSize.Minimum = 1
        Me.sldRubberSize.Name = "sldRubberSize"
        Me.sldRubberSize.Size = New System.Drawing.Size(118, 45)
        Me.sldRubberSize.TabIndex = 24
        Me.sldRubberSize.Value = 1
        '
        'radioTransparent
        '
        Me.radioTransparent.AutoSize = True
        Me.radioTransparent.Enabled = False
        Me.radioTransparent.Location = New System.Drawing.Point(66, 38)
        Me.radioTransparent.Name = "radioTransparent"
        Me.radioTransparent.Size = New System.Drawing.Size(141, 17)
        Me.radioTransparent.TabIndex = 3
        Me.radioTransparent.Text = "Transparent NOT USED"
        Me.radioTransparent.UseVisualStyleBackColor = True
        Me.radioTransparent.Visible = False
        '
        'lblRubberSize
        '
        Me.lblRubberSize.AutoSize = True
        Me.lblRubberSize.Location = New System.Drawing.Point(7, 48)
        Me.lblRubberSize.Name = "lblRubberSize"
        Me.lblRubberSize.Size = New System.Drawing.Size(72, 13)
        Me.lblRubberSize.TabIndex = 23
        Me.lblRubberSize.Text = "lblRubberSize"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.radioOutline)
        Me.Panel1.Controls.Add(Me.radioFill)
        Me.Panel1.Location = New System.Drawing.Point(345, 14)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(126, 25)
        Me.Panel1.TabIndex = 22
        '
        'radioOutline
        '
        Me.radioOutline.AutoSize = True
        Me.radioOutline.Location = New System.Drawing.Point(58, 3)
        Me.radioOutline.Name = "radioOutline"
        Me.radioOutline.Size = New System.Drawing.Size(64, 17)
        Me.radioOutline.TabIndex = 4
        Me.radioOutline.Text = "Outlined"
        Me.radioOutline.UseVisualStyleBackColor = True
        '
        'radioFill
        '
        Me.radioFill.AutoSize = True
        Me.radioFill.Checked = True
        Me.radioFill.Location = New System.Drawing.Point(7, 4)
        Me.radioFill.Name = "radioFill"
        Me.radioFill.Size = New System.Drawing.Size(49, 17)
        Me.radioFill.TabIndex = 2
        Me.radioFill.TabStop = True
        Me.radioFill.Text = "Filled"
        Me.radioFill.UseVisualStyleBackColor = True
        '
        'picSelectionColor
        '
        Me.picSelectionColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picSelectionColor.Location = New System.Drawing.Point(238, 14)
        Me.picSelectionColor.Name = "picSelectionColor"
        Me.picSelectionColor.Size = New System.Drawing.Size(99, 25)
        Me.picSelectionColor.TabIndex = 21
        Me.picSelectionColor.TabStop = False
        '
        'lblSelectionColor
        '
        Me.lblSelectionColor.AutoSize = True
        Me.lblSelectionColor.Location = New System.Drawing.Point(7, 22)
        Me.lblSelectionColor.Name = "lblSelectionColor"
        Me.lblSelectionColor.Size = New System.Drawing.Size(85, 13)
        Me.lblSelectionColor.TabIndex = 20
        Me.lblSelectionColor.Text = "lblSelectionColor"
        '
        'TabMainToolbar
        '
        Me.TabMainToolbar.BackColor = System.Drawing.SystemColors.Control
        Me.TabMainToolbar.Controls.Add(Me.chkToolbarSymbologyType)
        Me.TabMainToolbar.Controls.Add(Me.btResetToolbar)
        Me.TabMainToolbar.Controls.Add(Me.chkToolbarSettings)
        Me.TabMainToolbar.Controls.Add(Me.chkToolbarWindows)
        Me.TabMainToolbar.Controls.Add(Me.chkToolbarMeasure)
        Me.TabMainToolbar.Controls.Add(Me.chkToolbarClipboard)
        Me.TabMainToolbar.Controls.Add(Me.chkToolbarTable)
        Me.TabMainToolbar.Location = New System.Drawing.Point(4, 22)
        Me.TabMainToolbar.Name = "TabMainToolbar"
        Me.TabMainToolbar.Padding = New System.Windows.Forms.Padding(3)
        Me.TabMainToolbar.Size = New System.Drawing.Size(590, 289)
        Me.TabMainToolbar.TabIndex = 0
        Me.TabMainToolbar.Text = "TabMainToolbar"
        '
        'chkToolbarSymbologyType
        '
        Me.chkToolbarSymbologyType.AutoSize = True
        Me.chkToolbarSymbologyType.Location = New System.Drawing.Point(8, 121)
        Me.chkToolbarSymbologyType.Name = "chkToolbarSymbologyType"
        Me.chkToolbarSymbologyType.Size = New System.Drawing.Size(81, 17)
        Me.chkToolbarSymbologyType.TabIndex = 13
        Me.chkToolbarSymbologyType.Text = "CheckBox1"
        Me.chkToolbarSymbologyType.UseVisualStyleBackColor = True
        '
        'btResetToolbar
        '
        Me.btResetToolbar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btResetToolbar.Location = New System.Drawing.Point(8, 249)
        Me.btResetToolbar.Name = "btResetToolbar"
        Me.btResetToolbar.Size = New System.Drawing.Size(120, 25)
        Me.btResetToolbar.TabIndex = 12
        Me.btResetToolbar.Text = "Button1"
        Me.btResetToolbar.UseVisualStyleBackColor = True
        '
        'chkToolbarSettings
        '
        Me.chkToolbarSettings.AutoSize = True
        Me.chkToolbarSettings.Location = New System.Drawing.Point(8, 75)
        Me.chkToolbarSettings.Name = "chkToolbarSettings"
        Me.chkToolbarSettings.Size = New System.Drawing.Size(81, 17)
        Me.chkToolbarSettings.TabIndex = 4
        Me.chkToolbarSettings.Text = "CheckBox1"
        Me.chkToolbarSettings.UseVisualStyleBackColor = True
        '
        'chkToolbarWindows
        '
        Me.chkToolbarWindows.AutoSize = True
        Me.chkToolbarWindows.Location = New System.Drawing.Point(8, 98)
        Me.chkToolbarWindows.Name = "chkToolbarWindows"
        Me.chkToolbarWindows.Size = New System.Drawing.Size(81, 17)
        Me.chkToolbarWindows.TabIndex = 3
        Me.chkToolbarWindows.Text = "CheckBox1"
        Me.chkToolbarWindows.UseVisualStyleBackColor = True
        '
        'chkToolbarMeasure
        '
        Me.chkToolbarMeasure.AutoSize = True
        Me.chkToolbarMeasure.Location = New System.Drawing.Point(8, 52)
        Me.chkToolbarMeasure.Name = "chkToolbarMeasure"
        Me.chkToolbarMeasure.Size = New System.Drawing.Size(81, 17)
        Me.chkToolbarMeasure.TabIndex = 2
        Me.chkToolbarMeasure.Text = "CheckBox1"
        Me.chkToolbarMeasure.UseVisualStyleBackColor = True
        '
        'chkToolbarClipboard
        '
        Me.chkToolbarClipboard.AutoSize = True
        Me.chkToolbarClipboard.Location = New System.Drawing.Point(8, 29)
        Me.chkToolbarClipboard.Name = "chkToolbarClipboard"
        Me.chkToolbarClipboard.Size = New System.Drawing.Size(81, 17)
        Me.chkToolbarClipboard.TabIndex = 1
        Me.chkToolbarClipboard.Text = "CheckBox1"
        Me.chkToolbarClipboard.UseVisualStyleBackColor = True
        '
        'chkToolbarTable
        '
        Me.chkToolbarTable.AutoSize = True
        Me.chkToolbarTable.Location = New System.Drawing.Point(8, 6)
        Me.chkToolbarTable.Name = "chkToolbarTable"
        Me.chkToolbarTable.Size = New System.Drawing.Size(81, 17)
        Me.chkToolbarTable.TabIndex = 0
        Me.chkToolbarTable.Text = "CheckBox1"
        Me.chkToolbarTable.UseVisualStyleBackColor = True
        '
        'TabActionsTree
        '
        Me.TabActionsTree.BackColor = System.Drawing.SystemColors.Control
        Me.TabActionsTree.Controls.Add(Me.lstActions)
        Me.TabActionsTree.Controls.Add(Me.btDel)
        Me.TabActionsTree.Controls.Add(Me.btMoveUp)
        Me.TabActionsTree.Controls.Add(Me.btMoveDown)
        Me.TabActionsTree.Controls.Add(Me.btResetActionsTree)
        Me.TabActionsTree.Controls.Add(Me.lblActionsTree)
        Me.TabActionsTree.Location = New System.Drawing.Point(4, 22)
        Me.TabActionsTree.Name = "TabActionsTree"
        Me.TabActionsTree.Size = New System.Drawing.Size(590, 289)
        Me.TabActionsTree.TabIndex = 3
        Me.TabActionsTree.Text = "TabActionsTree"
        '
        'lstActions
        '
        Me.lstActions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstActions.GridLines = True
        Me.lstActions.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstActions.HideSelection = False
        Me.lstActions.LabelWrap = False
        Me.lstActions.Location = New System.Drawing.Point(3, 29)
        Me.lstActions.MultiSelect = False
        Me.lstActions.Name = "lstActions"
        Me.lstActions.Size = New System.Drawing.Size(441, 251)
        Me.lstActions.TabIndex = 17
        Me.lstActions.TileSize = New System.Drawing.Size(250, 15)
        Me.lstActions.UseCompatibleStateImageBehavior = False
        Me.lstActions.View = System.Windows.Forms.View.Tile
        '
        'btDel
        '
        Me.btDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDel.Enabled = False
        Me.btDel.Location = New System.Drawing.Point(462, 184)
        Me.btDel.Name = "btDel"
        Me.btDel.Size = New System.Drawing.Size(120, 25)
        Me.btDel.TabIndex = 16
        Me.btDel.Text = "btDel"
        Me.btDel.UseVisualStyleBackColor = True
        '
        'btMoveUp
        '
        Me.btMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btMoveUp.Enabled = False
        Me.btMoveUp.Location = New System.Drawing.Point(462, 122)
        Me.btMoveUp.Name = "btMoveUp"
        Me.btMoveUp.Size = New System.Drawing.Size(120, 25)
        Me.btMoveUp.TabIndex = 15
        Me.btMoveUp.Text = "btMoveUp"
        Me.btMoveUp.UseVisualStyleBackColor = True
        '
        'btMoveDown
        '
        Me.btMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btMoveDown.Enabled = False
        Me.btMoveDown.Location = New System.Drawing.Point(462, 153)
        Me.btMoveDown.Name = "btMoveDown"
        Me.btMoveDown.Size = New System.Drawing.Size(120, 25)
        Me.btMoveDown.TabIndex = 14
        Me.btMoveDown.Text = "btMoveDown"
        Me.btMoveDown.UseVisualStyleBackColor = True
        '
        'btResetActionsTree
        '
        Me.btResetActionsTree.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btResetActionsTree.Location = New System.Drawing.Point(462, 255)
        Me.btResetActionsTree.Name = "btResetActionsTree"
        Me.btResetActionsTree.Size = New System.Drawing.Size(120, 25)
        Me.btResetActionsTree.TabIndex = 13
        Me.btResetActionsTree.Text = "btResetActionsTree"
        Me.btResetActionsTree.UseVisualStyleBackColor = True
        '
        'lblActionsTree
        '
        Me.lblActionsTree.AutoSize = True
        Me.lblActionsTree.Location = New System.Drawing.Point(8, 8)
        Me.lblActionsTree.Name = "lblActionsTree"
        Me.lblActionsTree.Size = New System.Drawing.Size(39, 13)
        Me.lblActionsTree.TabIndex = 2
        Me.lblActionsTree.Text = "Label1"
        '
        'TabLegends
        '
        Me.TabLegends.BackColor = System.Drawing.SystemColors.Control
        Me.TabLegends.Controls.Add(Me.Panel2)
        Me.TabLegends.Controls.Add(Me.lvLegendSettings)
        Me.TabLegends.Controls.Add(Me.radioView3)
        Me.TabLegends.Controls.Add(Me.radioView2)
        Me.TabLegends.Controls.Add(Me.radioView1)
        Me.TabLegends.Controls.Add(Me.radioView0)
        Me.TabLegends.Controls.Add(Me.btResetLegendTheme)
        Me.TabLegends.Controls.Add(Me.btResetLegend)
        Me.TabLegends.Location = New System.Drawing.Point(4, 22)
        Me.TabLegends.Name = "TabLegends"
        Me.TabLegends.Padding = New System.Windows.Forms.Padding(3)
        Me.TabLegends.Size = New System.Drawing.Size(590, 289)
        Me.TabLegends.TabIndex = 4
        Me.TabLegends.Text = "TabLegends"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.chkStandardSingle)
        Me.Panel2.Controls.Add(Me.lblStandardSingle)
        Me.Panel2.Controls.Add(Me.chkVelmelinSingle)
        Me.Panel2.Controls.Add(Me.lblVelmelinSingle)
        Me.Panel2.Controls.Add(Me.chkVelmelinMultiple)
        Me.Panel2.Controls.Add(Me.lblVelmelinMultiple)
        Me.Panel2.Location = New System.Drawing.Point(343, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(239, 86)
        Me.Panel2.TabIndex = 46
        '
        'chkStandardSingle
        '
        Me.chkStandardSingle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStandardSingle.AutoSize = True
        Me.chkStandardSingle.Checked = True
        Me.chkStandardSingle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStandardSingle.Enabled = False
        Me.chkStandardSingle.Location = New System.Drawing.Point(217, 1)
        Me.chkStandardSingle.Name = "chkStandardSingle"
        Me.chkStandardSingle.Size = New System.Drawing.Size(15, 14)
        Me.chkStandardSingle.TabIndex = 55
        Me.chkStandardSingle.UseVisualStyleBackColor = True
        '
        'lblStandardSingle
        '
        Me.lblStandardSingle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStandardSingle.Enabled = False
        Me.lblStandardSingle.Location = New System.Drawing.Point(2, 1)
        Me.lblStandardSingle.Name = "lblStandardSingle"
        Me.lblStandardSingle.Size = New System.Drawing.Size(209, 13)
        Me.lblStandardSingle.TabIndex = 54
        Me.lblStandardSingle.Text = "lblStandardSingle"
        Me.lblStandardSingle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkVelmelinSingle
        '
        Me.chkVelmelinSingle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkVelmelinSingle.AutoSize = True
        Me.chkVelmelinSingle.Checked = True
        Me.chkVelmelinSingle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVelmelinSingle.Location = New System.Drawing.Point(217, 25)
        Me.chkVelmelinSingle.Name = "chkVelmelinSingle"
        Me.chkVelmelinSingle.Size = New System.Drawing.Size(15, 14)
        Me.chkVelmelinSingle.TabIndex = 53
        Me.chkVelmelinSingle.UseVisualStyleBackColor = True
        '
        'lblVelmelinSingle
        '
        Me.lblVelmelinSingle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVelmelinSingle.Location = New System.Drawing.Point(2, 25)
        Me.lblVelmelinSingle.Name = "lblVelmelinSingle"
        Me.lblVelmelinSingle.Size = New System.Drawing.Size(209, 13)
        Me.lblVelmelinSingle.TabIndex = 52
        Me.lblVelmelinSingle.Text = "lblVelmelinSingle"
        Me.lblVelmelinSingle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkVelmelinMultiple
        '
        Me.chkVelmelinMultiple.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkVelmelinMultiple.AutoSize = True
        Me.chkVelmelinMultiple.Checked = True
        Me.chkVelmelinMultiple.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVelmelinMultiple.Location = New System.Drawing.Point(217, 49)
        Me.chkVelmelinMultiple.Name = "chkVelmelinMultiple"
        Me.chkVelmelinMultiple.Size = New System.Drawing.Size(15, 14)
        Me.chkVelmelinMultiple.TabIndex = 51
        Me.chkVelmelinMultiple.UseVisualStyleBackColor = True
        '
        'lblVelmelinMultiple
        '
        Me.lblVelmelinMultiple.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVelmelinMultiple.Location = New System.Drawing.Point(2, 49)
        Me.lblVelmelinMultiple.Name = "lblVelmelinMultiple"
        Me.lblVelmelinMultiple.Size = New System.Drawing.Size(209, 40)
        Me.lblVelmelinMultiple.TabIndex = 50
        Me.lblVelmelinMultiple.Text = "lblVelmelinMultiple"
        Me.lblVelmelinMultiple.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lvLegendSettings
        '
        Me.lvLegendSettings.Location = New System.Drawing.Point(8, 95)
        Me.lvLegendSettings.Name = "lvLegendSettings"
        Me.lvLegendSettings.Size = New System.Drawing.Size(574, 148)
        Me.lvLegendSettings.TabIndex = 20
        Me.lvLegendSettings.UseCompatibleStateImageBehavior = False
        Me.lvLegendSettings.View = System.Windows.Forms.View.Details
        '
        'radioView3
        '
        Me.radioView3.Appearance = System.Windows.Forms.Appearance.Button
        Me.radioView3.Location = New System.Drawing.Point(224, 47)
        Me.radioView3.Name = "radioView3"
        Me.radioView3.Size = New System.Drawing.Size(115, 25)
        Me.radioView3.TabIndex = 19
        Me.radioView3.Text = "radioView3"
        Me.radioView3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radioView3.UseVisualStyleBackColor = True
        '
        'radioView2
        '
        Me.radioView2.Appearance = System.Windows.Forms.Appearance.Button
        Me.radioView2.Location = New System.Drawing.Point(8, 47)
        Me.radioView2.Name = "radioView2"
        Me.radioView2.Size = New System.Drawing.Size(210, 25)
        Me.radioView2.TabIndex = 18
        Me.radioView2.Text = "radioView2"
        Me.radioView2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radioView2.UseVisualStyleBackColor = True
        '
        'radioView1
        '
        Me.radioView1.Appearance = System.Windows.Forms.Appearance.Button
        Me.radioView1.Location = New System.Drawing.Point(224, 16)
        Me.radioView1.Name = "radioView1"
        Me.radioView1.Size = New System.Drawing.Size(115, 25)
        Me.radioView1.TabIndex = 17
        Me.radioView1.Text = "radioView1"
        Me.radioView1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radioView1.UseVisualStyleBackColor = True
        '
        'radioView0
        '
        Me.radioView0.Appearance = System.Windows.Forms.Appearance.Button
        Me.radioView0.Checked = True
        Me.radioView0.Location = New System.Drawing.Point(8, 16)
        Me.radioView0.Name = "radioView0"
        Me.radioView0.Size = New System.Drawing.Size(210, 25)
        Me.radioView0.TabIndex = 16
        Me.radioView0.TabStop = True
        Me.radioView0.Text = "radioView0"
        Me.radioView0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radioView0.UseVisualStyleBackColor = True
        '
        'btResetLegendTheme
        '
        Me.btResetLegendTheme.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btResetLegendTheme.Location = New System.Drawing.Point(372, 249)
        Me.btResetLegendTheme.Name = "btResetLegendTheme"
        Me.btResetLegendTheme.Size = New System.Drawing.Size(210, 25)
        Me.btResetLegendTheme.TabIndex = 15
        Me.btResetLegendTheme.Text = "btResetLegendTheme"
        Me.btResetLegendTheme.UseVisualStyleBackColor = True
        '
        'btResetLegend
        '
        Me.btResetLegend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btResetLegend.Location = New System.Drawing.Point(8, 249)
        Me.btResetLegend.Name = "btResetLegend"
        Me.btResetLegend.Size = New System.Drawing.Size(210, 25)
        Me.btResetLegend.TabIndex = 13
        Me.btResetLegend.Text = "btResetLegend"
        Me.btResetLegend.UseVisualStyleBackColor = True
        '
        'TabSpecific
        '
        Me.TabSpecific.BackColor = System.Drawing.SystemColors.Control
        Me.TabSpecific.Controls.Add(Me.grpAdvancedTools)
        Me.TabSpecific.Controls.Add(Me.grDot2Pol)
        Me.TabSpecific.Location = New System.Drawing.Point(4, 22)
        Me.TabSpecific.Name = "TabSpecific"
        Me.TabSpecific.Size = New System.Drawing.Size(590, 289)
        Me.TabSpecific.TabIndex = 2
        Me.TabSpecific.Text = "TabSpecific"
        '
        'grpAdvancedTools
        '
        Me.grpAdvancedTools.Controls.Add(Me.chkAllowNormalSymbEditWhenVelmelinIsSet)
        Me.grpAdvancedTools.Controls.Add(Me.lblAllowNormalSymbEditWhenVelmelinIsSet)
        Me.grpAdvancedTools.Controls.Add(Me.chkVelmelinAllowSymbEditing)
        Me.grpAdvancedTools.Controls.Add(Me.lblVelmelinAllowSymbEditing)
        Me.grpAdvancedTools.Controls.Add(Me.chkVelmelinShowWinTools)
        Me.grpAdvancedTools.Controls.Add(Me.lblVelmelinShowWinTools)
        Me.grpAdvancedTools.Location = New System.Drawing.Point(8, 111)
        Me.grpAdvancedTools.Name = "grpAdvancedTools"
        Me.grpAdvancedTools.Size = New System.Drawing.Size(574, 68)
        Me.grpAdvancedTools.TabIndex = 33
        Me.grpAdvancedTools.TabStop = False
        Me.grpAdvancedTools.Text = "grpAdvancedTools"
        '
        'chkAllowNormalSymbEditWhenVelmelinIsSet
        '
        Me.chkAllowNormalSymbEditWhenVelmelinIsSet.AutoSize = True
        Me.chkAllowNormalSymbEditWhenVelmelinIsSet.Location = New System.Drawing.Point(263, 25)
        Me.chkAllowNormalSymbEditWhenVelmelinIsSet.Name = "chkAllowNormalSymbEditWhenVelmelinIsSet"
        Me.chkAllowNormalSymbEditWhenVelmelinIsSet.Size = New System.Drawing.Size(15, 14)
        Me.chkAllowNormalSymbEditWhenVelmelinIsSet.TabIndex = 37
        Me.chkAllowNormalSymbEditWhenVelmelinIsSet.UseVisualStyleBackColor = True
        '
        'lblAllowNormalSymbEditWhenVelmelinIsSet
        '
        Me.lblAllowNormalSymbEditWhenVelmelinIsSet.Location = New System.Drawing.Point(284, 25)
        Me.lblAllowNormalSymbEditWhenVelmelinIsSet.Name = "lblAllowNormalSymbEditWhenVelmelinIsSet"
        Me.lblAllowNormalSymbEditWhenVelmelinIsSet.Size = New System.Drawing.Size(284, 34)
        Me.lblAllowNormalSymbEditWhenVelmelinIsSet.TabIndex = 38
        Me.lblAllowNormalSymbEditWhenVelmelinIsSet.Text = "lblAllowNormalSymbEditWhenVelmelinIsSet"
        '
        'chkVelmelinAllowSymbEditing
        '
        Me.chkVelmelinAllowSymbEditing.AutoSize = True
        Me.chkVelmelinAllowSymbEditing.Location = New System.Drawing.Point(14, 45)
        Me.chkVelmelinAllowSymbEditing.Name = "chkVelmelinAllowSymbEditing"
        Me.chkVelmelinAllowSymbEditing.Size = New System.Drawing.Size(15, 14)
        Me.chkVelmelinAllowSymbEditing.TabIndex = 35
        Me.chkVelmelinAllowSymbEditing.UseVisualStyleBackColor = True
        Me.chkVelmelinAllowSymbEditing.Visible = False
        '
        'lblVelmelinAllowSymbEditing
        '
        Me.lblVelmelinAllowSymbEditing.AutoSize = True
        Me.lblVelmelinAllowSymbEditing.Location = New System.Drawing.Point(35, 45)
        Me.lblVelmelinAllowSymbEditing.Name = "lblVelmelinAllowSymbEditing"
        Me.lblVelmelinAllowSymbEditing.Size = New System.Drawing.Size(123, 13)
        Me.lblVelmelinAllowSymbEditing.TabIndex = 36
        Me.lblVelmelinAllowSymbEditing.Text = "lblVelmelinAllowSymbEditing"
        Me.lblVelmelinAllowSymbEditing.Visible = False
        '
        'chkVelmelinShowWinTools
        '
        Me.chkVelmelinShowWinTools.AutoSize = True
        Me.chkVelmelinShowWinTools.Location = New System.Drawing.Point(14, 25)
        Me.chkVelmelinShowWinTools.Name = "chkVelmelinShowWinTools"
        Me.chkVelmelinShowWinTools.Size = New System.Drawing.Size(15, 14)
        Me.chkVelmelinShowWinTools.TabIndex = 33
        Me.chkVelmelinShowWinTools.UseVisualStyleBackColor = True
        '
        'lblVelmelinShowWinTools
        '
        Me.lblVelmelinShowWinTools.AutoSize = True
        Me.lblVelmelinShowWinTools.Location = New System.Drawing.Point(35, 25)
        Me.lblVelmelinShowWinTools.Name = "lblVelmelinShowWinTools"
        Me.lblVelmelinShowWinTools.Size = New System.Drawing.Size(112, 13)
        Me.lblVelmelinShowWinTools.TabIndex = 34
        Me.lblVelmelinShowWinTools.Text = "lblVelmelinShowWinTools"
        '
        'grDot2Pol
        '
        Me.grDot2Pol.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grDot2Pol.Controls.Add(Me.sldMinMixed)
        Me.grDot2Pol.Controls.Add(Me.lblDot2SegMixed)
        Me.grDot2Pol.Controls.Add(Me.sldMinSingle)
        Me.grDot2Pol.Controls.Add(Me.lblDot2SegSingle)
        Me.grDot2Pol.Location = New System.Drawing.Point(8, 12)
        Me.grDot2Pol.Name = "grDot2Pol"
        Me.grDot2Pol.Size = New System.Drawing.Size(574, 93)
        Me.grDot2Pol.TabIndex = 0
        Me.grDot2Pol.TabStop = False
        Me.grDot2Pol.Text = "grSot2Pol"
        '
        'sldMinMixed
        '
        Me.sldMinMixed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sldMinMixed.LargeChange = 10
        Me.sldMinMixed.Location = New System.Drawing.Point(211, 46)
        Me.sldMinMixed.Maximum = 100
        Me.sldMinMixed.Minimum = 10
        Me.sldMinMixed.Name = "sldMinMixed"
        Me.sldMinMixed.Size = New System.Drawing.Size(359, 45)
        Me.sldMinMixed.TabIndex = 16
        Me.sldMinMixed.TickFrequency = 10
        Me.sldMinMixed.Value = 40
        '
        'lblDot2SegMixed
        '
        Me.lblDot2SegMixed.AutoSize = True
        Me.lblDot2SegMixed.Location = New System.Drawing.Point(11, 56)
        Me.lblDot2SegMixed.Name = "lblDot2SegMixed"
        Me.lblDot2SegMixed.Size = New System.Drawing.Size(87, 13)
        Me.lblDot2SegMixed.TabIndex = 15
        Me.lblDot2SegMixed.Text = "lblDot2SegMixed"
        '
        'sldMinSingle
        '
        Me.sldMinSingle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sldMinSingle.LargeChange = 10
        Me.sldMinSingle.Location = New System.Drawing.Point(211, 12)
        Me.sldMinSingle.Maximum = 100
        Me.sldMinSingle.Minimum = 10
        Me.sldMinSingle.Name = "sldMinSingle"
        Me.sldMinSingle.Size = New System.Drawing.Size(359, 45)
        Me.sldMinSingle.TabIndex = 14
        Me.sldMinSingle.TickFrequency = 10
        Me.sldMinSingle.Value = 80
        '
        'lblDot2SegSingle
        '
        Me.lblDot2SegSingle.AutoSize = True
        Me.lblDot2SegSingle.Location = New System.Drawing.Point(11, 22)
        Me.lblDot2SegSingle.Name = "lblDot2SegSingle"
        Me.lblDot2SegSingle.Size = New System.Drawing.Size(88, 13)
        Me.lblDot2SegSingle.TabIndex = 13
        Me.lblDot2SegSingle.Text = "lblDot2SegSingle"
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(466, 321)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(120, 25)
        Me.btCancel.TabIndex = 10
        Me.btCancel.Text = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btReset
        '
        Me.btReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btReset.Location = New System.Drawing.Point(12, 321)
        Me.btReset.Name = "btReset"
        Me.btReset.Size = New System.Drawing.Size(120, 25)
        Me.btReset.TabIndex = 11
        Me.btReset.Text = "btReset"
        Me.btReset.UseVisualStyleBackColor = True
        '
        'genOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(598, 358)
        Me.Controls.Add(Me.btReset)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "genOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "genOptions"
        Me.TabControl1.ResumeLayout(False)
        Me.TabGeneral.ResumeLayout(False)
        Me.grpWindowSyncro.ResumeLayout(False)
        Me.grpWindowSyncro.PerformLayout()
        Me.grpEnvironment.ResumeLayout(False)
        Me.grpEnvironment.PerformLayout()
        CType(Me.picBackColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sldWinAlpha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSelection.ResumeLayout(False)
        Me.grpSelection.PerformLayout()
        CType(Me.sldOutlineSelSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sldRubberSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.picSelectionColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabMainToolbar.ResumeLayout(False)
        Me.TabMainToolbar.PerformLayout()
        Me.TabActionsTree.ResumeLayout(False)
        Me.TabActionsTree.PerformLayout()
        Me.TabLegends.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabSpecific.ResumeLayout(False)
        Me.grpAdvancedTools.ResumeLayout(False)
        Me.grpAdvancedTools.PerformLayout()
        Me.grDot2Pol.ResumeLayout(False)
        Me.grDot2Pol.PerformLayout()
        CType(Me.sldMinMixed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sldMinSingle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
