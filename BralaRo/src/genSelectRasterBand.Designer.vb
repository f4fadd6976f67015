<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class genSelectRasterBand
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
    'Non modificarla in Editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        Me.listBands = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(123, 238)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(114, 25)
        Me.btCancel.TabIndex = 5
        Me.btCancel.Text = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Enabled = False
        Me.btOK.Location = New System.Drawing.Point(3, 238)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(114, 25)
        Me.btOK.TabIndex = 4
        Me.btOK.Text = "btOK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'listBands
        '
        Me.listBands.FullRowSelect = True
        Me.listBands.Location = New System.Drawing.Point(3, 3)
        Me.listBands.MultiSelect = False
        Me.listBands.Name = "listBands"
        Me.listBands.Size = New System.Drawing.Size(234, 229)
        Me.listBands.TabIndex = 6
        Me.listBands.UseCompatibleStateImageBehavior = False
        Me.listBands.View = System.Windows.Forms.View.List
        '
        'genSelectRasterBand
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(241, 266)
        Me.Controls.Add(Me.listBands)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "genSelectRasterBand"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "genSelectRasterBand"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents listBands As System.Windows.Forms.ListView
End Class
