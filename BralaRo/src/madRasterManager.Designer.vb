<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class madRasterManager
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
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"A", "AA"}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("B")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("C")
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("D")
        Me.listThemes = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btLoadRaster = New System.Windows.Forms.Button()
        Me.btLoadRDE = New System.Windows.Forms.Button()
        Me.btSaveAll = New System.Windows.Forms.Button()
        Me.btSaveSel = New System.Windows.Forms.Button()
        Me.btExit = New System.Windows.Forms.Button()
        Me.btUnloadAll = New System.Windows.Forms.Button()
        Me.btUnloadSel = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'listThemes
        '
        Me.listThemes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listThemes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.listThemes.FullRowSelect = True
        Me.listThemes.GridLines = True
        Me.listThemes.HideSelection = False
        ListViewItem1.StateImageIndex = 0
        ListViewItem2.StateImageIndex = 0
        ListViewItem3.StateImageIndex = 0
        ListViewItem4.StateImageIndex = 0
        Me.listThemes.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4})
        Me.listThemes.Location = New System.Drawing.Point(0, -3)
        Me.listThemes.MultiSelect = False
        Me.listThemes.Name = "listThemes"
        Me.listThemes.Size = New System.Drawing.Size(525, 344)
        Me.listThemes.TabIndex = 1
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
        Me.Panel1.Controls.Add(Me.btLoadRaster)
        Me.Panel1.Controls.Add(Me.btLoadRDE)
        Me.Panel1.Controls.Add(Me.btSaveAll)
        Me.Panel1.Controls.Add(Me.btSaveSel)
        Me.Panel1.Controls.Add(Me.btExit)
        Me.Panel1.Controls.Add(Me.btUnloadAll)
        Me.Panel1.Controls.Add(Me.btUnloadSel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 339)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(525, 63)
        Me.Panel1.TabIndex = 2
        '
        'btLoadRaster
        '
        Me.btLoadRaster.Location = New System.Drawing.Point(3, 3)
        Me.btLoadRaster.Name = "btLoadRaster"
        Me.btLoadRaster.Size = New System.Drawing.Size(121, 26)
        Me.btLoadRaster.TabIndex = 6
        Me.btLoadRaster.Text = "btLoadRaster"
        Me.btLoadRaster.UseVisualStyleBackColor = True
        '
        'btLoadRDE
        '
        Me.btLoadRDE.Location = New System.Drawing.Point(3, 34)
        Me.btLoadRDE.Name = "btLoadRDE"
        Me.btLoadRDE.Size = New System.Drawing.Size(121, 26)
        Me.btLoadRDE.TabIndex = 5
        Me.btLoadRDE.Text = "btLoadRDE"
        Me.btLoadRDE.UseVisualStyleBackColor = True
        '
        'btSaveAll
        '
        Me.btSaveAll.Location = New System.Drawing.Point(130, 34)
        Me.btSaveAll.Name = "btSaveAll"
        Me.btSaveAll.Size = New System.Drawing.Size(121, 26)
        Me.btSaveAll.TabIndex = 4
        Me.btSaveAll.Text = "btSaveAll"
        Me.btSaveAll.UseVisualStyleBackColor = True
        '
        'btSaveSel
        '
        Me.btSaveSel.Location = New System.Drawing.Point(130, 3)
        Me.btSaveSel.Name = "btSaveSel"
        Me.btSaveSel.Size = New System.Drawing.Size(121, 26)
        Me.btSaveSel.TabIndex = 3
        Me.btSaveSel.Text = "btSaveSel"
        Me.btSaveSel.UseVisualStyleBackColor = True
        '
        'btExit
        '
        Me.btExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btExit.Location = New System.Drawing.Point(401, 34)
        Me.btExit.Name = "btExit"
        Me.btExit.Size = New System.Drawing.Size(121, 26)
        Me.btExit.TabIndex = 2
        Me.btExit.Text = "btExit"
        Me.btExit.UseVisualStyleBackColor = True
        '
        'btUnloadAll
        '
        Me.btUnloadAll.Location = New System.Drawing.Point(257, 34)
        Me.btUnloadAll.Name = "btUnloadAll"
        Me.btUnloadAll.Size = New System.Drawing.Size(121, 26)
        Me.btUnloadAll.TabIndex = 1
        Me.btUnloadAll.Text = "btUnloadAll"
        Me.btUnloadAll.UseVisualStyleBackColor = True
        '
        'btUnloadSel
        '
        Me.btUnloadSel.Location = New System.Drawing.Point(257, 3)
        Me.btUnloadSel.Name = "btUnloadSel"
        Me.btUnloadSel.Size = New System.Drawing.Size(121, 26)
        Me.btUnloadSel.TabIndex = 0
        Me.btUnloadSel.Text = "btUnloadSel"
        Me.btUnloadSel.UseVisualStyleBackColor = True
        '
        'madRasterManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(525, 402)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.listThemes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "madRasterManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "madRasterManager"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents listThemes As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btExit As System.Windows.Forms.Button
    Friend WithEvents btUnloadAll As System.Windows.Forms.Button
    Friend WithEvents btUnloadSel As System.Windows.Forms.Button
    Friend WithEvents btSaveAll As System.Windows.Forms.Button
    Friend WithEvents btSaveSel As System.Windows.Forms.Button
    Friend WithEvents btLoadRDE As System.Windows.Forms.Button
    Friend WithEvents btLoadRaster As System.Windows.Forms.Button
End Class
