<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class genShowHtml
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(genShowHtml))
        Me.ToolStripHtml = New System.Windows.Forms.ToolStrip
        Me.Save = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.Print = New System.Windows.Forms.ToolStripButton
        Me.Preview = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.Goback = New System.Windows.Forms.ToolStripButton
        Me.GoForward = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.GoHome = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.EditHtml = New System.Windows.Forms.ToolStripButton
        Me.WebBrowserHtml = New System.Windows.Forms.WebBrowser
        Me.ToolStripHtml.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripHtml
        '
        Me.ToolStripHtml.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripHtml.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Save, Me.ToolStripSeparator2, Me.Print, Me.Preview, Me.ToolStripSeparator1, Me.Goback, Me.GoForward, Me.ToolStripSeparator7, Me.GoHome, Me.ToolStripSeparator8, Me.EditHtml})
        Me.ToolStripHtml.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripHtml.Name = "ToolStripHtml"
        Me.ToolStripHtml.Size = New System.Drawing.Size(492, 25)
        Me.ToolStripHtml.TabIndex = 1
        Me.ToolStripHtml.Text = "ToolStrip1"
        '
        'Save
        '
        Me.Save.Image = CType(resources.GetObject("Save.Image"), System.Drawing.Image)
        Me.Save.ImageTransparentColor = System.Drawing.Color.White
        Me.Save.Name = "Save"
        Me.Save.Size = New System.Drawing.Size(51, 22)
        Me.Save.Text = "Save"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'Print
        '
        Me.Print.Image = CType(resources.GetObject("Print.Image"), System.Drawing.Image)
        Me.Print.ImageTransparentColor = System.Drawing.Color.White
        Me.Print.Name = "Print"
        Me.Print.Size = New System.Drawing.Size(49, 22)
        Me.Print.Text = "Print"
        '
        'Preview
        '
        Me.Preview.Image = CType(resources.GetObject("Preview.Image"), System.Drawing.Image)
        Me.Preview.ImageTransparentColor = System.Drawing.Color.White
        Me.Preview.Name = "Preview"
        Me.Preview.Size = New System.Drawing.Size(65, 22)
        Me.Preview.Text = "Preview"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'Goback
        '
        Me.Goback.Enabled = False
        Me.Goback.Image = CType(resources.GetObject("Goback.Image"), System.Drawing.Image)
        Me.Goback.ImageTransparentColor = System.Drawing.Color.Black
        Me.Goback.Name = "Goback"
        Me.Goback.Size = New System.Drawing.Size(49, 22)
        Me.Goback.Text = "Back"
        Me.Goback.ToolTipText = "Torna all'elemento precedente"
        '
        'GoForward
        '
        Me.GoForward.Enabled = False
        Me.GoForward.Image = CType(resources.GetObject("GoForward.Image"), System.Drawing.Image)
        Me.GoForward.ImageTransparentColor = System.Drawing.Color.Black
        Me.GoForward.Name = "GoForward"
        Me.GoForward.Size = New System.Drawing.Size(67, 22)
        Me.GoForward.Text = "Forward"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'GoHome
        '
        Me.GoHome.Checked = True
        Me.GoHome.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GoHome.Image = CType(resources.GetObject("GoHome.Image"), System.Drawing.Image)
        Me.GoHome.ImageTransparentColor = System.Drawing.Color.White
        Me.GoHome.Name = "GoHome"
        Me.GoHome.Size = New System.Drawing.Size(55, 22)
        Me.GoHome.Text = "Index"
        Me.GoHome.ToolTipText = "Attiva/Disattiva visualizzazione Cartelle"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'EditHtml
        '
        Me.EditHtml.Image = CType(resources.GetObject("EditHtml.Image"), System.Drawing.Image)
        Me.EditHtml.ImageTransparentColor = System.Drawing.Color.White
        Me.EditHtml.Name = "EditHtml"
        Me.EditHtml.Size = New System.Drawing.Size(66, 22)
        Me.EditHtml.Text = "EditHtml"
        '
        'WebBrowserHtml
        '
        Me.WebBrowserHtml.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowserHtml.Location = New System.Drawing.Point(0, 25)
        Me.WebBrowserHtml.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowserHtml.Name = "WebBrowserHtml"
        Me.WebBrowserHtml.Size = New System.Drawing.Size(492, 241)
        Me.WebBrowserHtml.TabIndex = 2
        '
        'genShowHtml
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 266)
        Me.Controls.Add(Me.WebBrowserHtml)
        Me.Controls.Add(Me.ToolStripHtml)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "genShowHtml"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GeoVIS - GEOgraphical Vector Interpretation System"
        Me.ToolStripHtml.ResumeLayout(False)
        Me.ToolStripHtml.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripHtml As System.Windows.Forms.ToolStrip
    Friend WithEvents Goback As System.Windows.Forms.ToolStripButton
    Friend WithEvents GoForward As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GoHome As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents WebBrowserHtml As System.Windows.Forms.WebBrowser
    Friend WithEvents EditHtml As System.Windows.Forms.ToolStripButton
    Friend WithEvents Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Preview As System.Windows.Forms.ToolStripButton
    Friend WithEvents Save As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
End Class
