<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class appAbout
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(appAbout))
        Me.Data = New System.Windows.Forms.Label
        Me.Anno = New System.Windows.Forms.Label
        Me.Versione = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.DataXedit = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblThanks = New System.Windows.Forms.Label
        Me.lblNomi = New System.Windows.Forms.Label
        Me.lblTitoli = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Data
        '
        Me.Data.AutoSize = True
        Me.Data.BackColor = System.Drawing.Color.Transparent
        Me.Data.Cursor = System.Windows.Forms.Cursors.Default
        Me.Data.ForeColor = System.Drawing.Color.White
        Me.Data.Location = New System.Drawing.Point(65, 84)
        Me.Data.Name = "Data"
        Me.Data.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Data.Size = New System.Drawing.Size(54, 13)
        Me.Data.TabIndex = 9
        Me.Data.Text = "Build date"
        '
        'Anno
        '
        Me.Anno.AutoSize = True
        Me.Anno.BackColor = System.Drawing.Color.Transparent
        Me.Anno.Cursor = System.Windows.Forms.Cursors.Default
        Me.Anno.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Anno.ForeColor = System.Drawing.Color.White
        Me.Anno.Location = New System.Drawing.Point(3, 216)
        Me.Anno.Name = "Anno"
        Me.Anno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Anno.Size = New System.Drawing.Size(57, 12)
        Me.Anno.TabIndex = 8
        Me.Anno.Text = "© 2008-2012"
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
        Me.Label1.Font = New System.Drawing.Font("Impact", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(65, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(288, 65)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "GEOgraphical Vector Interpretation System"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DataXedit
        '
        Me.DataXedit.AutoSize = True
        Me.DataXedit.BackColor = System.Drawing.Color.Transparent
        Me.DataXedit.Cursor = System.Windows.Forms.Cursors.Default
        Me.DataXedit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataXedit.ForeColor = System.Drawing.Color.White
        Me.DataXedit.Location = New System.Drawing.Point(66, 98)
        Me.DataXedit.Name = "DataXedit"
        Me.DataXedit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DataXedit.Size = New System.Drawing.Size(81, 12)
        Me.DataXedit.TabIndex = 10
        Me.DataXedit.Text = "Engine xx/xx/xxxx"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lblThanks)
        Me.Panel1.Controls.Add(Me.lblNomi)
        Me.Panel1.Controls.Add(Me.lblTitoli)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(65, 120)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(288, 105)
        Me.Panel1.TabIndex = 11
        '
        'lblThanks
        '
        Me.lblThanks.BackColor = System.Drawing.Color.Transparent
        Me.lblThanks.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblThanks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblThanks.ForeColor = System.Drawing.Color.White
        Me.lblThanks.Location = New System.Drawing.Point(0, 40)
        Me.lblThanks.Name = "lblThanks"
        Me.lblThanks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblThanks.Size = New System.Drawing.Size(288, 110)
        Me.lblThanks.TabIndex = 11
        Me.lblThanks.Text = "Special thanks to" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "MARCO ROSSI, LUCA BIANCHI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Additional conceptual design" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "PAOLO VERDI, ANNA CONTI"
        Me.lblThanks.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNomi
        '
        Me.lblNomi.BackColor = System.Drawing.Color.Transparent
        Me.lblNomi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNomi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomi.ForeColor = System.Drawing.Color.White
        Me.lblNomi.Location = New System.Drawing.Point(106, 10)
        Me.lblNomi.Name = "lblNomi"
        Me.lblNomi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNomi.Size = New System.Drawing.Size(182, 105)
        Me.lblNomi.TabIndex = 10
        Me.lblNomi.Text = "FRANCO MORETTI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "moretti@institute.example" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ELENA GALLI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "galli@company.example" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "SERGIO LOMBARDI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "lombardi@company.example"
        Me.lblNomi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTitoli
        '
        Me.lblTitoli.BackColor = System.Drawing.Color.Transparent
        Me.lblTitoli.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitoli.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitoli.ForeColor = System.Drawing.Color.White
        Me.lblTitoli.Location = New System.Drawing.Point(0, 10)
        Me.lblTitoli.Name = "lblTitoli"
        Me.lblTitoli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitoli.Size = New System.Drawing.Size(100, 105)
        Me.lblTitoli.TabIndex = 9
        Me.lblTitoli.Text = "Ideation and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "conceptual design" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Software design" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and development"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(288, 105)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        '
        'appAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(486, 231)
        Me.Controls.Add(Me.DataXedit)
        Me.Controls.Add(Me.Data)
        Me.Controls.Add(Me.Anno)
        Me.Controls.Add(Me.Versione)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "appAbout"
        Me.Opacity = 0.8
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ALVIRIA GeoVIS Tools"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Data As System.Windows.Forms.Label
    Public WithEvents Anno As System.Windows.Forms.Label
    Public WithEvents Versione As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents DataXedit As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents lblTitoli As System.Windows.Forms.Label
    Public WithEvents lblNomi As System.Windows.Forms.Label
    Public WithEvents lblThanks As System.Windows.Forms.Label
End Class
