<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class appSplash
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(appSplash))
        Me.Anno = New System.Windows.Forms.Label
        Me.Versione = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.DataXedit = New System.Windows.Forms.Label
        Me.Data = New System.Windows.Forms.Label
        Me.lblMessage = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Anno
        '
        Me.Anno.AutoSize = True
        Me.Anno.BackColor = System.Drawing.Color.Transparent
        Me.Anno.Cursor = System.Windows.Forms.Cursors.Default
        Me.Anno.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Anno.ForeColor = System.Drawing.Color.White
        Me.Anno.Location = New System.Drawing.Point(63, 205)
        Me.Anno.Name = "Anno"
        Me.Anno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Anno.Size = New System.Drawing.Size(94, 12)
        Me.Anno.TabIndex = 8
        Me.Anno.Text = "Copyright 2008 / 2012"
        '
        'Versione
        '
        Me.Versione.BackColor = System.Drawing.Color.Transparent
        Me.Versione.Cursor = System.Windows.Forms.Cursors.Default
        Me.Versione.Font = New System.Drawing.Font("Impact", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Versione.ForeColor = System.Drawing.Color.White
        Me.Versione.Location = New System.Drawing.Point(71, 84)
        Me.Versione.Name = "Versione"
        Me.Versione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Versione.Size = New System.Drawing.Size(282, 26)
        Me.Versione.TabIndex = 7
        Me.Versione.Text = "Version 2"
        Me.Versione.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Impact", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(341, 65)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "ALVIRIA Tools"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(76, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(167, 65)
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'DataXedit
        '
        Me.DataXedit.AutoSize = True
        Me.DataXedit.BackColor = System.Drawing.Color.Transparent
        Me.DataXedit.Cursor = System.Windows.Forms.Cursors.Default
        Me.DataXedit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataXedit.ForeColor = System.Drawing.Color.White
        Me.DataXedit.Location = New System.Drawing.Point(63, 98)
        Me.DataXedit.Name = "DataXedit"
        Me.DataXedit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DataXedit.Size = New System.Drawing.Size(81, 12)
        Me.DataXedit.TabIndex = 12
        Me.DataXedit.Text = "Engine xx/xx/xxxx"
        '
        'Data
        '
        Me.Data.AutoSize = True
        Me.Data.BackColor = System.Drawing.Color.Transparent
        Me.Data.Cursor = System.Windows.Forms.Cursors.Default
        Me.Data.ForeColor = System.Drawing.Color.White
        Me.Data.Location = New System.Drawing.Point(62, 84)
        Me.Data.Name = "Data"
        Me.Data.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Data.Size = New System.Drawing.Size(54, 13)
        Me.Data.TabIndex = 11
        Me.Data.Text = "Build date"
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.White
        Me.lblMessage.Location = New System.Drawing.Point(63, 218)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMessage.Size = New System.Drawing.Size(290, 12)
        Me.lblMessage.TabIndex = 13
        Me.lblMessage.Text = "Message ..."
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(65, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(288, 85)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'appSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(486, 231)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Anno)
        Me.Controls.Add(Me.DataXedit)
        Me.Controls.Add(Me.Data)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Versione)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "appSplash"
        Me.Opacity = 0.7
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ALVIRIA GeoVIS Tools"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Anno As System.Windows.Forms.Label
    Public WithEvents Versione As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Public WithEvents DataXedit As System.Windows.Forms.Label
    Public WithEvents Data As System.Windows.Forms.Label
    Public WithEvents lblMessage As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
End Class
