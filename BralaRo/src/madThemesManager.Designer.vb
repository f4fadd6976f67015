<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class madThemesManager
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
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"A", "AA"}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("B")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("C")
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("D")
        Me.btExit = New System.Windows.Forms.Button
        Me.listThemes = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btService = New System.Windows.Forms.Button
        Me.chkTrasparent = New System.Windows.Forms.CheckBox
        Me.radView0 = New System.Windows.Forms.RadioButton
        Me.radView1 = New System.Windows.Forms.RadioButton
        Me.radView2 = New System.Windows.Forms.RadioButton
        Me.radView3 = New System.Windows.Forms.RadioButton
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btExit
        '
        Me.btExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btExit.Location = New System.Drawing.Point(150, 34)
        Me.btExit.Name = "btExit"
        Me.btExit.Size = New System.Drawing.Size(121, 26)
        Me.btExit.TabIndex = 2
        Me.btExit.Text = "btExit"
        Me.btExit.UseVisualStyleBackColor = True
        '
        'listThemes
        '
        Me.listThemes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listThemes.CheckBoxes = True
        Me.listThemes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.listThemes.FullRowSelect = True
        Me.listThemes.GridLines = True
        Me.listThemes.HideSelection = False
        ListViewItem1.StateImageIndex = 0
        ListViewItem2.StateImageIndex = 0
        ListViewItem3.StateImageIndex = 0
        ListViewItem4.StateImageIndex = 0
        Me.listThemes.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4})
        Me.listThemes.Location = New System.Drawing.Point(0, 53)
        Me.listThemes.MultiSelect = False
        Me.listThemes.Name = "listThemes"
        Me.listThemes.Size = New System.Drawing.Size(283, 221)
        Me.listThemes.TabIndex = 3
        Me.listThemes.UseCompatibleStateImageBehavior = False
        Me.listThemes.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 115
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 158
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btService)
        Me.Panel1.Controls.Add(Me.chkTrasparent)
        Me.Panel1.Controls.Add(Me.btExit)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 274)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(283, 63)
        Me.Panel1.TabIndex = 4
        '
        'btService
        '
        Me.btService.Location = New System.Drawing.Point(3, 34)
        Me.btService.Name = "btService"
        Me.btService.Size = New System.Drawing.Size(112, 26)
        Me.btService.TabIndex = 4
        Me.btService.Text = "Show themes"
        Me.btService.UseVisualStyleBackColor = True
        Me.btService.Visible = False
        '
        'chkTrasparent
        '
        Me.chkTrasparent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkTrasparent.AutoSize = True
        Me.chkTrasparent.Location = New System.Drawing.Point(176, 11)
        Me.chkTrasparent.Name = "chkTrasparent"
        Me.chkTrasparent.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkTrasparent.Size = New System.Drawing.Size(95, 17)
        Me.chkTrasparent.TabIndex = 3
        Me.chkTrasparent.Text = "chkTrasparent"
        Me.chkTrasparent.UseVisualStyleBackColor = True
        '
        'radView0
        '
        Me.radView0.Appearance = System.Windows.Forms.Appearance.Button
        Me.radView0.Location = New System.Drawing.Point(12, 0)
        Me.radView0.Name = "radView0"
        Me.radView0.Size = New System.Drawing.Size(122, 23)
        Me.radView0.TabIndex = 5
        Me.radView0.Text = "radView0"
        Me.radView0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radView0.UseVisualStyleBackColor = True
        '
        'radView1
        '
        Me.radView1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radView1.Appearance = System.Windows.Forms.Appearance.Button
        Me.radView1.Location = New System.Drawing.Point(149, 0)
        Me.radView1.Name = "radView1"
        Me.radView1.Size = New System.Drawing.Size(122, 23)
        Me.radView1.TabIndex = 6
        Me.radView1.Text = "radView1"
        Me.radView1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radView1.UseVisualStyleBackColor = True
        '
        'radView2
        '
        Me.radView2.Appearance = System.Windows.Forms.Appearance.Button
        Me.radView2.Location = New System.Drawing.Point(12, 24)
        Me.radView2.Name = "radView2"
        Me.radView2.Size = New System.Drawing.Size(122, 23)
        Me.radView2.TabIndex = 7
        Me.radView2.Text = "radView2"
        Me.radView2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radView2.UseVisualStyleBackColor = True
        '
        'radView3
        '
        Me.radView3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radView3.Appearance = System.Windows.Forms.Appearance.Button
        Me.radView3.Location = New System.Drawing.Point(149, 24)
        Me.radView3.Name = "radView3"
        Me.radView3.Size = New System.Drawing.Size(122, 23)
        Me.radView3.TabIndex = 8
        Me.radView3.Text = "radView3"
        Me.radView3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radView3.UseVisualStyleBackColor = True
        '
        'madThemesManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btExit
        Me.ClientSize = New System.Drawing.Size(283, 337)
        Me.Controls.Add(Me.radView3)
        Me.Controls.Add(Me.radView2)
        Me.Controls.Add(Me.radView1)
        Me.Controls.Add(Me.radView0)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.listThemes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Location = New System.Drawing.Point(100, 100)
        Me.Name = "madThemesManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "madThemesManager"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btExit As System.Windows.Forms.Button
    Friend WithEvents listThemes As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkTrasparent As System.Windows.Forms.CheckBox
    Friend WithEvents radView0 As System.Windows.Forms.RadioButton
    Friend WithEvents radView1 As System.Windows.Forms.RadioButton
    Friend WithEvents radView2 As System.Windows.Forms.RadioButton
    Friend WithEvents radView3 As System.Windows.Forms.RadioButton
    Friend WithEvents btService As System.Windows.Forms.Button
End Class
