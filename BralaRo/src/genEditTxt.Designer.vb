<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class genEditTxt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(genEditTxt))
        Me.ToolStripEdit = New System.Windows.Forms.ToolStrip
        Me.Save = New System.Windows.Forms.ToolStripButton
        Me.Reset = New System.Windows.Forms.ToolStripButton
        Me.RichTextEdit = New System.Windows.Forms.RichTextBox
        Me.ToolStripEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripEdit
        '
        Me.ToolStripEdit.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Save, Me.Reset})
        Me.ToolStripEdit.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripEdit.Name = "ToolStripEdit"
        Me.ToolStripEdit.Size = New System.Drawing.Size(492, 25)
        Me.ToolStripEdit.TabIndex = 2
        Me.ToolStripEdit.Text = "ToolStripEdit"
        '
        'Save
        '
        Me.Save.Image = CType(resources.GetObject("Save.Image"), System.Drawing.Image)
        Me.Save.ImageTransparentColor = System.Drawing.Color.Black
        Me.Save.Name = "Save"
        Me.Save.Size = New System.Drawing.Size(51, 22)
        Me.Save.Text = "Save"
        Me.Save.ToolTipText = "Torna all'elemento precedente"
        '
        'Reset
        '
        Me.Reset.Image = CType(resources.GetObject("Reset.Image"), System.Drawing.Image)
        Me.Reset.ImageTransparentColor = System.Drawing.Color.Black
        Me.Reset.Name = "Reset"
        Me.Reset.Size = New System.Drawing.Size(55, 22)
        Me.Reset.Text = "Reset"
        '
        'RichTextEdit
        '
        Me.RichTextEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextEdit.Location = New System.Drawing.Point(0, 25)
        Me.RichTextEdit.Name = "RichTextEdit"
        Me.RichTextEdit.Size = New System.Drawing.Size(492, 241)
        Me.RichTextEdit.TabIndex = 3
        Me.RichTextEdit.Text = ""
        '
        'genEditTxt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 266)
        Me.Controls.Add(Me.RichTextEdit)
        Me.Controls.Add(Me.ToolStripEdit)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "genEditTxt"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "GeoVIS - GEOgraphical Vector Interpretation System"
        Me.ToolStripEdit.ResumeLayout(False)
        Me.ToolStripEdit.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripEdit As System.Windows.Forms.ToolStrip
    Friend WithEvents Save As System.Windows.Forms.ToolStripButton
    Friend WithEvents Reset As System.Windows.Forms.ToolStripButton
    Friend WithEvents RichTextEdit As System.Windows.Forms.RichTextBox
End Class
