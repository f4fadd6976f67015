<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class genShowImage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(genShowImage))
        Me.tsTools = New System.Windows.Forms.ToolStrip
        Me.btSave = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btZoomAll = New System.Windows.Forms.ToolStripButton
        Me.btZoomIn = New System.Windows.Forms.ToolStripButton
        Me.btZoomOut = New System.Windows.Forms.ToolStripButton
        Me.btZoomBack = New System.Windows.Forms.ToolStripButton
        Me.btZoomNext = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btZoomRect = New System.Windows.Forms.ToolStripButton
        Me.btZoomPan = New System.Windows.Forms.ToolStripButton
        Me.btZoomDinamic = New System.Windows.Forms.ToolStripButton
        Me.btZoomInOut = New System.Windows.Forms.ToolStripButton
        Me.AxImageViewer1 = New AxIMAGEVIEWERLib.AxImageViewer
        Me.tsTools.SuspendLayout()
        CType(Me.AxImageViewer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsTools
        '
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btSave, Me.ToolStripSeparator2, Me.btZoomAll, Me.btZoomIn, Me.btZoomOut, Me.btZoomBack, Me.btZoomNext, Me.ToolStripSeparator1, Me.btZoomRect, Me.btZoomPan, Me.btZoomDinamic, Me.btZoomInOut})
        Me.tsTools.Location = New System.Drawing.Point(0, 0)
        Me.tsTools.Name = "tsTools"
        Me.tsTools.Size = New System.Drawing.Size(650, 25)
        Me.tsTools.TabIndex = 0
        '
        'btSave
        '
        Me.btSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btSave.Image = Global.BralaRo.My.Resources.Resources.SaveAs
        Me.btSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(23, 22)
        Me.btSave.Text = "btSave"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btZoomAll
        '
        Me.btZoomAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btZoomAll.Image = Global.BralaRo.My.Resources.Resources.ZoomToolAll
        Me.btZoomAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btZoomAll.Name = "btZoomAll"
        Me.btZoomAll.Size = New System.Drawing.Size(23, 22)
        Me.btZoomAll.Text = "btZoomAll"
        '
        'btZoomIn
        '
        Me.btZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btZoomIn.Image = Global.BralaRo.My.Resources.Resources.ZoomToolIn
        Me.btZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btZoomIn.Name = "btZoomIn"
        Me.btZoomIn.Size = New System.Drawing.Size(23, 22)
        Me.btZoomIn.Text = "btZoomIn"
        '
        'btZoomOut
        '
        Me.btZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btZoomOut.Image = Global.BralaRo.My.Resources.Resources.ZoomToolOut
        Me.btZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btZoomOut.Name = "btZoomOut"
        Me.btZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.btZoomOut.Text = "btZoomOut"
        '
        'btZoomBack
        '
        Me.btZoomBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btZoomBack.Image = Global.BralaRo.My.Resources.Resources.MovePrevious
        Me.btZoomBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btZoomBack.Name = "btZoomBack"
        Me.btZoomBack.Size = New System.Drawing.Size(23, 22)
        Me.btZoomBack.Text = "btZoomAll"
        '
        'btZoomNext
        '
        Me.btZoomNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btZoomNext.Image = Global.BralaRo.My.Resources.Resources.MoveNext
        Me.btZoomNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btZoomNext.Name = "btZoomNext"
        Me.btZoomNext.Size = New System.Drawing.Size(23, 22)
        Me.btZoomNext.Text = "btZoomNext"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btZoomRect
        '
        Me.btZoomRect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btZoomRect.Image = Global.BralaRo.My.Resources.Resources.ZoomToolRect
        Me.btZoomRect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btZoomRect.Name = "btZoomRect"
        Me.btZoomRect.Size = New System.Drawing.Size(23, 22)
        Me.btZoomRect.Text = "btZoomRect"
        '
        'btZoomPan
        '
        Me.btZoomPan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btZoomPan.Image = Global.BralaRo.My.Resources.Resources.ZoomToolPan
        Me.btZoomPan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btZoomPan.Name = "btZoomPan"
        Me.btZoomPan.Size = New System.Drawing.Size(23, 22)
        Me.btZoomPan.Text = "btZoomPan"
        '
        'btZoomDinamic
        '
        Me.btZoomDinamic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btZoomDinamic.Image = Global.BralaRo.My.Resources.Resources.ZoomToolDynamic
        Me.btZoomDinamic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btZoomDinamic.Name = "btZoomDinamic"
        Me.btZoomDinamic.Size = New System.Drawing.Size(23, 22)
        Me.btZoomDinamic.Text = "btZoomDinamic"
        '
        'btZoomInOut
        '
        Me.btZoomInOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btZoomInOut.Image = Global.BralaRo.My.Resources.Resources.ZoomInToolOut
        Me.btZoomInOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btZoomInOut.Name = "btZoomInOut"
        Me.btZoomInOut.Size = New System.Drawing.Size(23, 22)
        Me.btZoomInOut.Text = "btZoomInOut"
        '
        'AxImageViewer1
        '
        Me.AxImageViewer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AxImageViewer1.Enabled = True
        Me.AxImageViewer1.Location = New System.Drawing.Point(0, 28)
        Me.AxImageViewer1.Name = "AxImageViewer1"
        Me.AxImageViewer1.OcxState = resources.GetObject("AxImageViewer1.OcxState")
        Me.AxImageViewer1.Size = New System.Drawing.Size(650, 467)
        Me.AxImageViewer1.TabIndex = 1
        '
        'genShowImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(650, 492)
        Me.Controls.Add(Me.AxImageViewer1)
        Me.Controls.Add(Me.tsTools)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "genShowImage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "genShowImage"
        Me.tsTools.ResumeLayout(False)
        Me.tsTools.PerformLayout()
        CType(Me.AxImageViewer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents btZoomAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents btZoomBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents btZoomNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btZoomDinamic As System.Windows.Forms.ToolStripButton
    Friend WithEvents btZoomPan As System.Windows.Forms.ToolStripButton
    Friend WithEvents btZoomInOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents btZoomRect As System.Windows.Forms.ToolStripButton
    Friend WithEvents btZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents btZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents btSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AxImageViewer1 As AxIMAGEVIEWERLib.AxImageViewer
End Class
