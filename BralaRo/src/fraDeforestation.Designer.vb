Imports System.Windows.Forms
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fraDeforestation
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
        Me.cmbStart = New System.Windows.Forms.ComboBox()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.cmbEnd = New System.Windows.Forms.ComboBox()
        Me.lblEnd = New System.Windows.Forms.Label()
        Me.chkSelect = New System.Windows.Forms.CheckBox()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOpen = New System.Windows.Forms.Button()
        Me.lblType = New System.Windows.Forms.Label()
        Me.radLandCover = New System.Windows.Forms.RadioButton()
        Me.radLandUse = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbStart
        '
        Me.cmbStart.FormattingEnabled = True
        Me.cmbStart.Location = New System.Drawing.Point(109, 81)
        Me.cmbStart.Name = "cmbStart"
        Me.cmbStart.Size = New System.Drawing.Size(227, 21)
        Me.cmbStart.TabIndex = 8
        '
        'lblStart
        '
        Me.lblStart.AutoSize = True
        Me.lblStart.Location = New System.Drawing.Point(12, 84)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(39, 13)
        Me.lblStart.TabIndex = 7
        Me.lblStart.Text = "lblStart"
        '
        'cmbEnd
        '
        Me.cmbEnd.FormattingEnabled = True
        Me.cmbEnd.Location = New System.Drawing.Point(109, 108)
        Me.cmbEnd.Name = "cmbEnd"
        Me.cmbEnd.Size = New System.Drawing.Size(227, 21)
        Me.cmbEnd.TabIndex = 10
        '
        'lblEnd
        '
        Me.lblEnd.AutoSize = True
        Me.lblEnd.Location = New System.Drawing.Point(12, 111)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(36, 13)
        Me.lblEnd.TabIndex = 9
        Me.lblEnd.Text = "lblEnd"
        '
        'chkSelect
        '
        Me.chkSelect.AutoSize = True
        Me.chkSelect.Location = New System.Drawing.Point(109, 142)
        Me.chkSelect.Name = "chkSelect"
        Me.chkSelect.Size = New System.Drawing.Size(81, 17)
        Me.chkSelect.TabIndex = 11
        Me.chkSelect.Text = "CheckBox1"
        Me.chkSelect.UseVisualStyleBackColor = True
        Me.chkSelect.Visible = False
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(109, 188)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(98, 35)
        Me.btCancel.TabIndex = 22
        Me.btCancel.Text = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOpen
        '
        Me.btOpen.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOpen.Enabled = False
        Me.btOpen.Location = New System.Drawing.Point(238, 188)
        Me.btOpen.Name = "btOpen"
        Me.btOpen.Size = New System.Drawing.Size(98, 35)
        Me.btOpen.TabIndex = 21
        Me.btOpen.Text = "btOpen"
        Me.btOpen.UseVisualStyleBackColor = True
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(12, 14)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(41, 13)
        Me.lblType.TabIndex = 23
        Me.lblType.Text = "lblType"
        '
        'radLandCover
        '
        Me.radLandCover.AutoSize = True
        Me.radLandCover.Checked = True
        Me.radLandCover.Location = New System.Drawing.Point(6, 12)
        Me.radLandCover.Name = "radLandCover"
        Me.radLandCover.Size = New System.Drawing.Size(92, 17)
        Me.radLandCover.TabIndex = 24
        Me.radLandCover.TabStop = True
        Me.radLandCover.Text = "radLandCover"
        Me.radLandCover.UseVisualStyleBackColor = True
        '
        'radLandUse
        '
        Me.radLandUse.AutoSize = True
        Me.radLandUse.Location = New System.Drawing.Point(6, 35)
        Me.radLandUse.Name = "radLandUse"
        Me.radLandUse.Size = New System.Drawing.Size(83, 17)
        Me.radLandUse.TabIndex = 25
        Me.radLandUse.Text = "radLandUse"
        Me.radLandUse.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radLandUse)
        Me.GroupBox1.Controls.Add(Me.radLandCover)
        Me.GroupBox1.Location = New System.Drawing.Point(109, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(227, 65)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        '
        'fraDeforestation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(348, 237)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOpen)
        Me.Controls.Add(Me.chkSelect)
        Me.Controls.Add(Me.cmbEnd)
        Me.Controls.Add(Me.lblEnd)
        Me.Controls.Add(Me.cmbStart)
        Me.Controls.Add(Me.lblStart)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "fraDeforestation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "fraDeforestation"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbStart As System.Windows.Forms.ComboBox
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents cmbEnd As System.Windows.Forms.ComboBox
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents chkSelect As System.Windows.Forms.CheckBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOpen As System.Windows.Forms.Button
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents radLandCover As System.Windows.Forms.RadioButton
    Friend WithEvents radLandUse As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
