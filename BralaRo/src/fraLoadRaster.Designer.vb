<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fraLoadRaster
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
        Me.lblFilename = New System.Windows.Forms.Label
        Me.txtFilename = New System.Windows.Forms.TextBox
        Me.btOpen = New System.Windows.Forms.Button
        Me.lbInfo = New System.Windows.Forms.Label
        Me.btOpenFull = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOpen10x10 = New System.Windows.Forms.Button
        Me.btOpen20x20 = New System.Windows.Forms.Button
        Me.txtShortName = New System.Windows.Forms.TextBox
        Me.lblShortName = New System.Windows.Forms.Label
        Me.lblDateReference = New System.Windows.Forms.Label
        Me.dtDateReference = New System.Windows.Forms.DateTimePicker
        Me.chkDateReference = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        'lblFilename
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(12, 18)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(59, 13)
        Me.lblFilename.TabIndex = 0
        Me.lblFilename.Text = "lblFilename"
        'txtFilename
        Me.txtFilename.Enabled = False
        Me.txtFilename.Location = New System.Drawing.Point(117, 15)
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.Size = New System.Drawing.Size(398, 20)
        Me.txtFilename.TabIndex = 1
        'btOpen
        Me.btOpen.Location = New System.Drawing.Point(521, 15)
        Me.btOpen.Name = "btOpen"
        Me.btOpen.Size = New System.Drawing.Size(49, 20)
        Me.btOpen.TabIndex = 1
        Me.btOpen.Text = ". . ."
        Me.btOpen.UseVisualStyleBackColor = True
        'lbInfo
        Me.lbInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbInfo.Location = New System.Drawing.Point(117, 99)
        Me.lbInfo.Name = "lbInfo"
        Me.lbInfo.Size = New System.Drawing.Size(453, 187)
        Me.lbInfo.TabIndex = 3
        Me.lbInfo.Text = "lbInfo"
        'btOpenFull
        Me.btOpenFull.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOpenFull.Enabled = False
        Me.btOpenFull.Location = New System.Drawing.Point(483, 289)
        Me.btOpenFull.Name = "btOpenFull"
        Me.btOpenFull.Size = New System.Drawing.Size(87, 34)
        Me.btOpenFull.TabIndex = 5
        Me.btOpenFull.Text = "btOpenFull"
        Me.btOpenFull.UseVisualStyleBackColor = True
        'btCancel
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(117, 289)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(87, 34)
        Me.btCancel.TabIndex = 2
        Me.btCancel.Text = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        'btOpen10x10
        Me.btOpen10x10.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOpen10x10.Enabled = False
        Me.btOpen10x10.Location = New System.Drawing.Point(233, 289)
        Me.btOpen10x10.Name = "btOpen10x10"
        Me.btOpen10x10.Size = New System.Drawing.Size(119, 34)
        Me.btOpen10x10.TabIndex = 3
        Me.btOpen10x10.Text = "btOpen10x10"
        Me.btOpen10x10.UseVisualStyleBackColor = True
        'btOpen20x20
        Me.btOpen20x20.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOpen20x20.Enabled = False
        Me.btOpen20x20.Location = New System.Drawing.Point(358, 289)
        Me.btOpen20x20.Name = "btOpen20x20"
        Me.btOpen20x20.Size = New System.Drawing.Size(119, 34)
        Me.btOpen20x20.TabIndex = 4
        Me.btOpen20x20.Text = "btOpen20x20"
        Me.btOpen20x20.UseVisualStyleBackColor = True
        'txtShortName
        Me.txtShortName.Enabled = False
        Me.txtShortName.Location = New System.Drawing.Point(117, 39)
        Me.txtShortName.Name = "txtShortName"
        Me.txtShortName.Size = New System.Drawing.Size(99, 20)
        Me.txtShortName.TabIndex = 7
        Me.txtShortName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblShortName
        Me.lblShortName.AutoSize = True
        Me.lblShortName.Location = New System.Drawing.Point(12, 42)
        Me.lblShortName.Name = "lblShortName"
        Me.lblShortName.Size = New System.Drawing.Size(70, 13)
        Me.lblShortName.TabIndex = 6
        Me.lblShortName.Text = "lblShortName"
        'lblDateReference
        Me.lblDateReference.AutoSize = True
        Me.lblDateReference.Location = New System.Drawing.Point(12, 68)
        Me.lblDateReference.Name = "lblDateReference"
        Me.lblDateReference.Size = New System.Drawing.Size(90, 13)
        Me.lblDateReference.TabIndex = 8
        Me.lblDateReference.Text = "lblDateReference"
        'dtDateReference
        Me.dtDateReference.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDateReference.Location = New System.Drawing.Point(117, 68)
        Me.dtDateReference.Name = "dtDateReference"
        Me.dtDateReference.Size = New System.Drawing.Size(99, 20)
        Me.dtDateReference.TabIndex = 10
        'chkDateReference
        Me.chkDateReference.AutoSize = True
        Me.chkDateReference.Location = New System.Drawing.Point(232, 72)
        Me.chkDateReference.Name = "chkDateReference"
        Me.chkDateReference.Size = New System.Drawing.Size(15, 14)
        Me.chkDateReference.TabIndex = 11
        Me.chkDateReference.UseVisualStyleBackColor = True
        'fraLoadRaster
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(582, 335)
        Me.Controls.Add(Me.chkDateReference)
        Me.Controls.Add(Me.dtDateReference)
        Me.Controls.Add(Me.lblDateReference)
        Me.Controls.Add(Me.txtShortName)
        Me.Controls.Add(Me.lblShortName)
        Me.Controls.Add(Me.btOpen20x20)
        Me.Controls.Add(Me.btOpen10x10)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOpenFull)
        Me.Controls.Add(Me.lbInfo)
        Me.Controls.Add(Me.btOpen)
        Me.Controls.Add(Me.txtFilename)
        Me.Controls.Add(Me.lblFilename)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "fraLoadRaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "fraLoadRaster"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents txtFilename As System.Windows.Forms.TextBox
    Friend WithEvents btOpen As System.Windows.Forms.Button
    Friend WithEvents lbInfo As System.Windows.Forms.Label
    Friend WithEvents btOpenFull As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOpen10x10 As System.Windows.Forms.Button
    Friend WithEvents btOpen20x20 As System.Windows.Forms.Button
    Friend WithEvents txtShortName As System.Windows.Forms.TextBox
    Friend WithEvents lblShortName As System.Windows.Forms.Label
    Friend WithEvents lblDateReference As System.Windows.Forms.Label
    Friend WithEvents dtDateReference As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkDateReference As System.Windows.Forms.CheckBox
End Class
