<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class madReferenceManager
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
        Me.listThemes = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.btAdd = New System.Windows.Forms.Button
        Me.btDel = New System.Windows.Forms.Button
        Me.btExit = New System.Windows.Forms.Button
        Me.btSymbology = New System.Windows.Forms.Button
        Me.btUp = New System.Windows.Forms.Button
        Me.btDown = New System.Windows.Forms.Button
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
        Me.listThemes.Location = New System.Drawing.Point(0, 0)
        Me.listThemes.MultiSelect = False
        Me.listThemes.Name = "listThemes"
        Me.listThemes.Size = New System.Drawing.Size(679, 187)
        Me.listThemes.TabIndex = 4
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
        'btAdd
        '
        Me.btAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btAdd.Location = New System.Drawing.Point(12, 202)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(97, 25)
        Me.btAdd.TabIndex = 2
        Me.btAdd.Text = "btAdd"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'btDel
        '
        Me.btDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btDel.Location = New System.Drawing.Point(343, 203)
        Me.btDel.Name = "btDel"
        Me.btDel.Size = New System.Drawing.Size(97, 25)
        Me.btDel.TabIndex = 3
        Me.btDel.Text = "btDel"
        Me.btDel.UseVisualStyleBackColor = True
        '
        'btExit
        '
        Me.btExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btExit.Location = New System.Drawing.Point(546, 202)
        Me.btExit.Name = "btExit"
        Me.btExit.Size = New System.Drawing.Size(121, 26)
        Me.btExit.TabIndex = 5
        Me.btExit.Text = "btExit"
        Me.btExit.UseVisualStyleBackColor = True
        '
        'btSymbology
        '
        Me.btSymbology.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btSymbology.Location = New System.Drawing.Point(115, 203)
        Me.btSymbology.Name = "btSymbology"
        Me.btSymbology.Size = New System.Drawing.Size(97, 25)
        Me.btSymbology.TabIndex = 6
        Me.btSymbology.Text = "btSymbology"
        Me.btSymbology.UseVisualStyleBackColor = True
        '
        'btUp
        '
        Me.btUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btUp.Location = New System.Drawing.Point(218, 203)
        Me.btUp.Name = "btUp"
        Me.btUp.Size = New System.Drawing.Size(59, 25)
        Me.btUp.TabIndex = 7
        Me.btUp.Text = "btUp"
        Me.btUp.UseVisualStyleBackColor = True
        '
        'btDown
        '
        Me.btDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btDown.Location = New System.Drawing.Point(283, 202)
        Me.btDown.Name = "btDown"
        Me.btDown.Size = New System.Drawing.Size(54, 25)
        Me.btDown.TabIndex = 8
        Me.btDown.Text = "btDown"
        Me.btDown.UseVisualStyleBackColor = True
        '
        'madReferenceManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btExit
        Me.ClientSize = New System.Drawing.Size(679, 239)
        Me.Controls.Add(Me.btDown)
        Me.Controls.Add(Me.btUp)
        Me.Controls.Add(Me.btSymbology)
        Me.Controls.Add(Me.btExit)
        Me.Controls.Add(Me.listThemes)
        Me.Controls.Add(Me.btDel)
        Me.Controls.Add(Me.btAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "madReferenceManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents btDel As System.Windows.Forms.Button
    Friend WithEvents listThemes As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btExit As System.Windows.Forms.Button
    Friend WithEvents btSymbology As System.Windows.Forms.Button
    Friend WithEvents btUp As System.Windows.Forms.Button
    Friend WithEvents btDown As System.Windows.Forms.Button
End Class
