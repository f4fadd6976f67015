<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class genEditMacro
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(genEditMacro))
        Me.btSaveAs = New System.Windows.Forms.ToolStripButton
        Me.btNew = New System.Windows.Forms.ToolStripButton
        Me.ToolStripEdit = New System.Windows.Forms.ToolStrip
        Me.btRun = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btLoad = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btSave = New System.Windows.Forms.ToolStripButton
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.rteTNL = New System.Windows.Forms.RichTextBox
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.tvMethods = New System.Windows.Forms.TreeView
        Me.txtMethods = New System.Windows.Forms.TextBox
        Me.tvRequests = New System.Windows.Forms.TreeView
        Me.txtRequests = New System.Windows.Forms.TextBox
        Me.btHelp = New System.Windows.Forms.ToolStripButton
        Me.ToolStripEdit.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btSaveAs
        '
        Me.btSaveAs.Image = CType(resources.GetObject("btSaveAs.Image"), System.Drawing.Image)
        Me.btSaveAs.ImageTransparentColor = System.Drawing.Color.Black
        Me.btSaveAs.Name = "btSaveAs"
        Me.btSaveAs.Size = New System.Drawing.Size(73, 22)
        Me.btSaveAs.Text = "btSaveAs"
        '
        'btNew
        '
        Me.btNew.Image = CType(resources.GetObject("btNew.Image"), System.Drawing.Image)
        Me.btNew.ImageTransparentColor = System.Drawing.Color.Black
        Me.btNew.Name = "btNew"
        Me.btNew.Size = New System.Drawing.Size(58, 22)
        Me.btNew.Text = "btNew"
        '
        'ToolStripEdit
        '
        Me.ToolStripEdit.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btRun, Me.ToolStripSeparator1, Me.btNew, Me.btLoad, Me.ToolStripSeparator2, Me.btSave, Me.btSaveAs, Me.btHelp})
        Me.ToolStripEdit.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripEdit.Name = "ToolStripEdit"
        Me.ToolStripEdit.Size = New System.Drawing.Size(763, 25)
        Me.ToolStripEdit.TabIndex = 4
        Me.ToolStripEdit.Text = "ToolStripEdit"
        '
        'btRun
        '
        Me.btRun.Image = CType(resources.GetObject("btRun.Image"), System.Drawing.Image)
        Me.btRun.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btRun.Name = "btRun"
        Me.btRun.Size = New System.Drawing.Size(56, 22)
        Me.btRun.Text = "btRun"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btLoad
        '
        Me.btLoad.Image = CType(resources.GetObject("btLoad.Image"), System.Drawing.Image)
        Me.btLoad.ImageTransparentColor = System.Drawing.Color.Black
        Me.btLoad.Name = "btLoad"
        Me.btLoad.Size = New System.Drawing.Size(60, 22)
        Me.btLoad.Text = "btLoad"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btSave
        '
        Me.btSave.Image = CType(resources.GetObject("btSave.Image"), System.Drawing.Image)
        Me.btSave.ImageTransparentColor = System.Drawing.Color.Black
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(61, 22)
        Me.btSave.Text = "btSave"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.rteTNL)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(763, 502)
        Me.SplitContainer1.SplitterDistance = 342
        Me.SplitContainer1.TabIndex = 6
        '
        'rteTNL
        '
        Me.rteTNL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rteTNL.Location = New System.Drawing.Point(0, 0)
        Me.rteTNL.Name = "rteTNL"
        Me.rteTNL.Size = New System.Drawing.Size(763, 342)
        Me.rteTNL.TabIndex = 6
        Me.rteTNL.Text = ""
        Me.rteTNL.WordWrap = False
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.tvMethods)
        Me.SplitContainer2.Panel1.Controls.Add(Me.txtMethods)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.tvRequests)
        Me.SplitContainer2.Panel2.Controls.Add(Me.txtRequests)
        Me.SplitContainer2.Size = New System.Drawing.Size(763, 156)
        Me.SplitContainer2.SplitterDistance = 390
        Me.SplitContainer2.TabIndex = 0
        '
        'tvMethods
        '
        Me.tvMethods.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvMethods.Location = New System.Drawing.Point(0, 20)
        Me.tvMethods.Name = "tvMethods"
        Me.tvMethods.Size = New System.Drawing.Size(390, 136)
        Me.tvMethods.TabIndex = 1
        '
        'txtMethods
        '
        Me.txtMethods.BackColor = System.Drawing.SystemColors.Control
        Me.txtMethods.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtMethods.Location = New System.Drawing.Point(0, 0)
        Me.txtMethods.Name = "txtMethods"
        Me.txtMethods.Size = New System.Drawing.Size(390, 20)
        Me.txtMethods.TabIndex = 0
        Me.txtMethods.Text = "Methods"
        Me.txtMethods.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tvRequests
        '
        Me.tvRequests.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvRequests.Location = New System.Drawing.Point(0, 20)
        Me.tvRequests.Name = "tvRequests"
        Me.tvRequests.Size = New System.Drawing.Size(369, 136)
        Me.tvRequests.TabIndex = 2
        '
        'txtRequests
        '
        Me.txtRequests.BackColor = System.Drawing.SystemColors.Control
        Me.txtRequests.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtRequests.Location = New System.Drawing.Point(0, 0)
        Me.txtRequests.Name = "txtRequests"
        Me.txtRequests.Size = New System.Drawing.Size(369, 20)
        Me.txtRequests.TabIndex = 0
        Me.txtRequests.Text = "Reqeusts"
        Me.txtRequests.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btHelp
        '
        Me.btHelp.Image = CType(resources.GetObject("btHelp.Image"), System.Drawing.Image)
        Me.btHelp.ImageTransparentColor = System.Drawing.Color.Black
        Me.btHelp.Name = "btHelp"
        Me.btHelp.Size = New System.Drawing.Size(58, 22)
        Me.btHelp.Text = "btHelp"
        '
        'genEditMacro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(763, 527)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStripEdit)
        Me.Name = "genEditMacro"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GeoVIS - GEOgraphical Vector Interpretation System"
        Me.ToolStripEdit.ResumeLayout(False)
        Me.ToolStripEdit.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btSaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents btNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripEdit As System.Windows.Forms.ToolStrip
    Friend WithEvents btRun As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents rteTNL As System.Windows.Forms.RichTextBox
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents txtMethods As System.Windows.Forms.TextBox
    Friend WithEvents txtRequests As System.Windows.Forms.TextBox
    Friend WithEvents tvRequests As System.Windows.Forms.TreeView
    Friend WithEvents btLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tvMethods As System.Windows.Forms.TreeView
    Friend WithEvents btHelp As System.Windows.Forms.ToolStripButton
End Class
