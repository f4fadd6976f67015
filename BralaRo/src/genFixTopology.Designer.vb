<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class genFixTopology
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
        Me.butCancel = New System.Windows.Forms.Button
        Me.butOpen = New System.Windows.Forms.Button
        Me.radSimple = New System.Windows.Forms.RadioButton
        Me.radFull = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'butCancel
        '
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(269, 100)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(120, 25)
        Me.butCancel.TabIndex = 34
        Me.butCancel.Text = "Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'butOpen
        '
        Me.butOpen.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOpen.Location = New System.Drawing.Point(153, 100)
        Me.butOpen.Name = "butOpen"
        Me.butOpen.Size = New System.Drawing.Size(110, 25)
        Me.butOpen.TabIndex = 33
        Me.butOpen.Text = "Open"
        Me.butOpen.UseVisualStyleBackColor = True
        '
        'radSimple
        '
        Me.radSimple.AutoSize = True
        Me.radSimple.Checked = True
        Me.radSimple.Location = New System.Drawing.Point(12, 12)
        Me.radSimple.Name = "radSimple"
        Me.radSimple.Size = New System.Drawing.Size(71, 17)
        Me.radSimple.TabIndex = 35
        Me.radSimple.TabStop = True
        Me.radSimple.Text = "radSimple"
        Me.radSimple.UseVisualStyleBackColor = True
        '
        'radFull
        '
        Me.radFull.AutoSize = True
        Me.radFull.Location = New System.Drawing.Point(12, 45)
        Me.radFull.Name = "radFull"
        Me.radFull.Size = New System.Drawing.Size(56, 17)
        Me.radFull.TabIndex = 36
        Me.radFull.TabStop = True
        Me.radFull.Text = "radFull"
        Me.radFull.UseVisualStyleBackColor = True
        '
        'genFixTopology
        '
        Me.AcceptButton = Me.butOpen
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(401, 137)
        Me.Controls.Add(Me.radFull)
        Me.Controls.Add(Me.radSimple)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOpen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "genFixTopology"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "genFixTopology"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butOpen As System.Windows.Forms.Button
    Friend WithEvents radSimple As System.Windows.Forms.RadioButton
    Friend WithEvents radFull As System.Windows.Forms.RadioButton
End Class
