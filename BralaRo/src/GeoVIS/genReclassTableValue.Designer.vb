Namespace GeoVIS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class genReclassTableValue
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
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"A", "AA", "1900"}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("B")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("C")
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("D")
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        Me.cmbAttribute = New System.Windows.Forms.ComboBox
        Me.lblAttribute = New System.Windows.Forms.Label
        Me.lblReclassification = New System.Windows.Forms.Label
        Me.listValues = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.cmbNewValue = New System.Windows.Forms.ComboBox
        Me.chkResetNumPol = New System.Windows.Forms.CheckBox
        Me.lblOutAttribute = New System.Windows.Forms.Label
        Me.cmbOutAttribute = New System.Windows.Forms.ComboBox
        Me.btLC2LU = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(12, 445)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(153, 25)
        Me.btCancel.TabIndex = 8
        Me.btCancel.Text = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOK.Location = New System.Drawing.Point(344, 445)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(153, 25)
        Me.btOK.TabIndex = 7
        Me.btOK.Text = "btOK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'cmbAttribute
        '
        Me.cmbAttribute.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbAttribute.FormattingEnabled = True
        Me.cmbAttribute.Location = New System.Drawing.Point(147, 6)
        Me.cmbAttribute.Name = "cmbAttribute"
        Me.cmbAttribute.Size = New System.Drawing.Size(350, 21)
        Me.cmbAttribute.TabIndex = 10
        '
        'lblAttribute
        '
        Me.lblAttribute.AutoSize = True
        Me.lblAttribute.Location = New System.Drawing.Point(12, 9)
        Me.lblAttribute.Name = "lblAttribute"
        Me.lblAttribute.Size = New System.Drawing.Size(56, 13)
        Me.lblAttribute.TabIndex = 11
        Me.lblAttribute.Text = "lblAttribute"
        '
        'lblReclassification
        '
        Me.lblReclassification.AutoSize = True
        Me.lblReclassification.Location = New System.Drawing.Point(12, 67)
        Me.lblReclassification.Name = "lblReclassification"
        Me.lblReclassification.Size = New System.Drawing.Size(91, 13)
        Me.lblReclassification.TabIndex = 12
        Me.lblReclassification.Text = "lblReclassification"
        '
        'listValues
        '
        Me.listValues.AllowDrop = True
        Me.listValues.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listValues.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.listValues.FullRowSelect = True
        Me.listValues.GridLines = True
        Me.listValues.HideSelection = False
        ListViewItem1.StateImageIndex = 0
        ListViewItem2.StateImageIndex = 0
        ListViewItem3.StateImageIndex = 0
        ListViewItem4.StateImageIndex = 0
        Me.listValues.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4})
        Me.listValues.Location = New System.Drawing.Point(12, 83)
        Me.listValues.MultiSelect = False
        Me.listValues.Name = "listValues"
        Me.listValues.Size = New System.Drawing.Size(485, 356)
        Me.listValues.TabIndex = 14
        Me.listValues.UseCompatibleStateImageBehavior = False
        Me.listValues.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 180
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 180
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Width = 100
        '
        'cmbNewValue
        '
        Me.cmbNewValue.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbNewValue.FormattingEnabled = True
        Me.cmbNewValue.Location = New System.Drawing.Point(208, 206)
        Me.cmbNewValue.Name = "cmbNewValue"
        Me.cmbNewValue.Size = New System.Drawing.Size(184, 21)
        Me.cmbNewValue.TabIndex = 15
        Me.cmbNewValue.Visible = False
        '
        'chkResetNumPol
        '
        Me.chkResetNumPol.Location = New System.Drawing.Point(284, 60)
        Me.chkResetNumPol.Name = "chkResetNumPol"
        Me.chkResetNumPol.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkResetNumPol.Size = New System.Drawing.Size(213, 20)
        Me.chkResetNumPol.TabIndex = 16
        Me.chkResetNumPol.Text = "chkResetNumPol"
        Me.chkResetNumPol.UseVisualStyleBackColor = True
        '
        'lblOutAttribute
        '
        Me.lblOutAttribute.AutoSize = True
        Me.lblOutAttribute.Location = New System.Drawing.Point(12, 35)
        Me.lblOutAttribute.Name = "lblOutAttribute"
        Me.lblOutAttribute.Size = New System.Drawing.Size(73, 13)
        Me.lblOutAttribute.TabIndex = 17
        Me.lblOutAttribute.Text = "lblOutAttribute"
        '
        'cmbOutAttribute
        '
        Me.cmbOutAttribute.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbOutAttribute.FormattingEnabled = True
        Me.cmbOutAttribute.Location = New System.Drawing.Point(147, 32)
        Me.cmbOutAttribute.Name = "cmbOutAttribute"
        Me.cmbOutAttribute.Size = New System.Drawing.Size(350, 21)
        Me.cmbOutAttribute.TabIndex = 18
        '
        'btLC2LU
        '
        Me.btLC2LU.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btLC2LU.Location = New System.Drawing.Point(171, 445)
        Me.btLC2LU.Name = "btLC2LU"
        Me.btLC2LU.Size = New System.Drawing.Size(167, 25)
        Me.btLC2LU.TabIndex = 19
        Me.btLC2LU.Text = "btLC2LU"
        Me.btLC2LU.UseVisualStyleBackColor = True
        '
        'genReclassTableValue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(508, 480)
        Me.Controls.Add(Me.btLC2LU)
        Me.Controls.Add(Me.cmbOutAttribute)
        Me.Controls.Add(Me.lblOutAttribute)
        Me.Controls.Add(Me.chkResetNumPol)
        Me.Controls.Add(Me.cmbNewValue)
        Me.Controls.Add(Me.listValues)
        Me.Controls.Add(Me.lblReclassification)
        Me.Controls.Add(Me.lblAttribute)
        Me.Controls.Add(Me.cmbAttribute)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "genReclassTableValue"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "genReclassTableValue"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents cmbAttribute As System.Windows.Forms.ComboBox
    Friend WithEvents lblAttribute As System.Windows.Forms.Label
    Friend WithEvents lblReclassification As System.Windows.Forms.Label
    Friend WithEvents listValues As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmbNewValue As System.Windows.Forms.ComboBox
    Friend WithEvents chkResetNumPol As System.Windows.Forms.CheckBox
    Friend WithEvents lblOutAttribute As System.Windows.Forms.Label
    Friend WithEvents cmbOutAttribute As System.Windows.Forms.ComboBox
    Friend WithEvents btLC2LU As System.Windows.Forms.Button
End Class
End Namespace
