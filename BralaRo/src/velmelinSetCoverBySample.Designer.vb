<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class velmelinSetCoverBySample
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
        Me.btCodeFull = New System.Windows.Forms.Button
        Me.btCodeSample = New System.Windows.Forms.Button
        Me.lblPolygonArea = New System.Windows.Forms.Label
        Me.lblCover = New System.Windows.Forms.Label
        Me.lblDiam = New System.Windows.Forms.Label
        Me.lblPolygonAreaValue = New System.Windows.Forms.Label
        Me.lblCoverValue = New System.Windows.Forms.Label
        Me.lblDiamValue = New System.Windows.Forms.Label
        Me.btClose = New System.Windows.Forms.Button
        Me.tbPercSample = New System.Windows.Forms.TrackBar
        Me.lblPercSample = New System.Windows.Forms.Label
        Me.lblSamplesNumber = New System.Windows.Forms.Label
        Me.udSamplesNumber = New System.Windows.Forms.NumericUpDown
        Me.udMinimumSize = New System.Windows.Forms.NumericUpDown
        Me.lblMinimumSize = New System.Windows.Forms.Label
        CType(Me.tbPercSample, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udSamplesNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udMinimumSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btCodeFull
        '
        Me.btCodeFull.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCodeFull.Location = New System.Drawing.Point(7, 155)
        Me.btCodeFull.Name = "btCodeFull"
        Me.btCodeFull.Size = New System.Drawing.Size(137, 34)
        Me.btCodeFull.TabIndex = 2
        Me.btCodeFull.Text = "btCodeFull"
        Me.btCodeFull.UseVisualStyleBackColor = True
        '
        'btCodeSample
        '
        Me.btCodeSample.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCodeSample.Location = New System.Drawing.Point(150, 155)
        Me.btCodeSample.Name = "btCodeSample"
        Me.btCodeSample.Size = New System.Drawing.Size(112, 34)
        Me.btCodeSample.TabIndex = 3
        Me.btCodeSample.Text = "btCodeSample"
        Me.btCodeSample.UseVisualStyleBackColor = True
        '
        'lblPolygonArea
        '
        Me.lblPolygonArea.Location = New System.Drawing.Point(5, 81)
        Me.lblPolygonArea.Name = "lblPolygonArea"
        Me.lblPolygonArea.Size = New System.Drawing.Size(80, 13)
        Me.lblPolygonArea.TabIndex = 11
        Me.lblPolygonArea.Text = "lblPolygonArea"
        '
        'lblCover
        '
        Me.lblCover.Location = New System.Drawing.Point(5, 104)
        Me.lblCover.Name = "lblCover"
        Me.lblCover.Size = New System.Drawing.Size(80, 13)
        Me.lblCover.TabIndex = 12
        Me.lblCover.Text = "lblCover"
        '
        'lblDiam
        '
        Me.lblDiam.Location = New System.Drawing.Point(5, 127)
        Me.lblDiam.Name = "lblDiam"
        Me.lblDiam.Size = New System.Drawing.Size(80, 13)
        Me.lblDiam.TabIndex = 13
        Me.lblDiam.Text = "lblDiam"
        '
        'lblPolygonAreaValue
        '
        Me.lblPolygonAreaValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPolygonAreaValue.Location = New System.Drawing.Point(98, 81)
        Me.lblPolygonAreaValue.Name = "lblPolygonAreaValue"
        Me.lblPolygonAreaValue.Size = New System.Drawing.Size(267, 13)
        Me.lblPolygonAreaValue.TabIndex = 15
        Me.lblPolygonAreaValue.Text = "lblPolygonAreaValue"
        '
        'lblCoverValue
        '
        Me.lblCoverValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCoverValue.Location = New System.Drawing.Point(98, 104)
        Me.lblCoverValue.Name = "lblCoverValue"
        Me.lblCoverValue.Size = New System.Drawing.Size(267, 13)
        Me.lblCoverValue.TabIndex = 16
        Me.lblCoverValue.Text = "lblCoverValue"
        '
        'lblDiamValue
        '
        Me.lblDiamValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDiamValue.Location = New System.Drawing.Point(98, 127)
        Me.lblDiamValue.Name = "lblDiamValue"
        Me.lblDiamValue.Size = New System.Drawing.Size(267, 13)
        Me.lblDiamValue.TabIndex = 17
        Me.lblDiamValue.Text = "lblDiamValue"
        '
        'btClose
        '
        Me.btClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btClose.Location = New System.Drawing.Point(285, 155)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(80, 34)
        Me.btClose.TabIndex = 19
        Me.btClose.Text = "btClose"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'tbPercSample
        '
        Me.tbPercSample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbPercSample.LargeChange = 10
        Me.tbPercSample.Location = New System.Drawing.Point(91, 5)
        Me.tbPercSample.Maximum = 100
        Me.tbPercSample.Minimum = 1
        Me.tbPercSample.Name = "tbPercSample"
        Me.tbPercSample.Size = New System.Drawing.Size(273, 45)
        Me.tbPercSample.TabIndex = 5
        Me.tbPercSample.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbPercSample.Value = 4
        '
        'lblPercSample
        '
        Me.lblPercSample.Location = New System.Drawing.Point(5, 9)
        Me.lblPercSample.Name = "lblPercSample"
        Me.lblPercSample.Size = New System.Drawing.Size(100, 13)
        Me.lblPercSample.TabIndex = 2
        Me.lblPercSample.Text = "lblPercSample"
        '
        'lblSamplesNumber
        '
        Me.lblSamplesNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSamplesNumber.Location = New System.Drawing.Point(234, 34)
        Me.lblSamplesNumber.Name = "lblSamplesNumber"
        Me.lblSamplesNumber.Size = New System.Drawing.Size(100, 13)
        Me.lblSamplesNumber.TabIndex = 3
        Me.lblSamplesNumber.Text = "lblSamplesNumber"
        Me.lblSamplesNumber.Visible = False
        '
        'udSamplesNumber
        '
        Me.udSamplesNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udSamplesNumber.Location = New System.Drawing.Point(324, 30)
        Me.udSamplesNumber.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.udSamplesNumber.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.udSamplesNumber.Name = "udSamplesNumber"
        Me.udSamplesNumber.Size = New System.Drawing.Size(40, 20)
        Me.udSamplesNumber.TabIndex = 6
        Me.udSamplesNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udSamplesNumber.Value = New Decimal(New Integer() {3, 0, 0, 0})
        Me.udSamplesNumber.Visible = False
        '
        'udMinimumSize
        '
        Me.udMinimumSize.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.udMinimumSize.Location = New System.Drawing.Point(101, 32)
        Me.udMinimumSize.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.udMinimumSize.Name = "udMinimumSize"
        Me.udMinimumSize.Size = New System.Drawing.Size(78, 20)
        Me.udMinimumSize.TabIndex = 7
        Me.udMinimumSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udMinimumSize.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'lblMinimumSize
        '
        Me.lblMinimumSize.Location = New System.Drawing.Point(5, 34)
        Me.lblMinimumSize.Name = "lblMinimumSize"
        Me.lblMinimumSize.Size = New System.Drawing.Size(80, 13)
        Me.lblMinimumSize.TabIndex = 4
        Me.lblMinimumSize.Text = "lblMinimumSize"
        '
        'velmelinSetCoverBySample
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btClose
        Me.ClientSize = New System.Drawing.Size(377, 201)
        Me.Controls.Add(Me.lblMinimumSize)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.udMinimumSize)
        Me.Controls.Add(Me.udSamplesNumber)
        Me.Controls.Add(Me.lblSamplesNumber)
        Me.Controls.Add(Me.lblPercSample)
        Me.Controls.Add(Me.tbPercSample)
        Me.Controls.Add(Me.lblDiam)
        Me.Controls.Add(Me.lblCover)
        Me.Controls.Add(Me.lblPolygonArea)
        Me.Controls.Add(Me.btCodeSample)
        Me.Controls.Add(Me.btCodeFull)
        Me.Controls.Add(Me.lblCoverValue)
        Me.Controls.Add(Me.lblPolygonAreaValue)
        Me.Controls.Add(Me.lblDiamValue)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MinimumSize = New System.Drawing.Size(320, 200)
        Me.Name = "velmelinSetCoverBySample"
        Me.ShowInTaskbar = False
        Me.Text = "velmelinSetCoverBySample"
        CType(Me.tbPercSample, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udSamplesNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udMinimumSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btCodeFull As System.Windows.Forms.Button
    Friend WithEvents btCodeSample As System.Windows.Forms.Button
    Friend WithEvents lblPolygonArea As System.Windows.Forms.Label
    Friend WithEvents lblCover As System.Windows.Forms.Label
    Friend WithEvents lblDiam As System.Windows.Forms.Label
    Friend WithEvents lblPolygonAreaValue As System.Windows.Forms.Label
    Friend WithEvents lblCoverValue As System.Windows.Forms.Label
    Friend WithEvents lblDiamValue As System.Windows.Forms.Label
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents tbPercSample As System.Windows.Forms.TrackBar
    Friend WithEvents lblPercSample As System.Windows.Forms.Label
    Friend WithEvents lblSamplesNumber As System.Windows.Forms.Label
    Friend WithEvents udSamplesNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents udMinimumSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMinimumSize As System.Windows.Forms.Label
End Class
