<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class madDensitySlicing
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(madDensitySlicing))
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.butSelect = New System.Windows.Forms.Button()
        Me.butClose = New System.Windows.Forms.Button()
        Me.udFrom = New System.Windows.Forms.NumericUpDown()
        Me.udTo = New System.Windows.Forms.NumericUpDown()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.txtTo = New System.Windows.Forms.TextBox()
        Me.chkTrasparent = New System.Windows.Forms.CheckBox()
        CType(Me.udFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.Location = New System.Drawing.Point(12, 9)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(39, 13)
        Me.lblFrom.TabIndex = 0
        Me.lblFrom.Text = "Label1"
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.Location = New System.Drawing.Point(12, 35)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(39, 13)
        Me.lblTo.TabIndex = 1
        Me.lblTo.Text = "Label1"
        '
        'butSelect
        '
        Me.butSelect.Location = New System.Drawing.Point(208, 6)
        Me.butSelect.Name = "butSelect"
        Me.butSelect.Size = New System.Drawing.Size(85, 20)
        Me.butSelect.TabIndex = 4
        Me.butSelect.Text = "Button1"
        Me.butSelect.UseVisualStyleBackColor = True
        '
        'butClose
        '
        Me.butClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butClose.Location = New System.Drawing.Point(208, 32)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(85, 20)
        Me.butClose.TabIndex = 5
        Me.butClose.Text = "Button2"
        Me.butClose.UseVisualStyleBackColor = True
        '
        'udFrom
        '
        Me.udFrom.DecimalPlaces = 3
        Me.udFrom.Location = New System.Drawing.Point(105, 7)
        Me.udFrom.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.udFrom.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.udFrom.Name = "udFrom"
        Me.udFrom.Size = New System.Drawing.Size(84, 20)
        Me.udFrom.TabIndex = 0
        Me.udFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'udTo
        '
        Me.udTo.DecimalPlaces = 3
        Me.udTo.Location = New System.Drawing.Point(105, 32)
        Me.udTo.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.udTo.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.udTo.Name = "udTo"
        Me.udTo.Size = New System.Drawing.Size(84, 20)
        Me.udTo.TabIndex = 1
        Me.udTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Location = New System.Drawing.Point(12, 79)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(39, 13)
        Me.lblMessage.TabIndex = 8
        Me.lblMessage.Text = "Label1"
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(105, 7)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(84, 20)
        Me.txtFrom.TabIndex = 2
        Me.txtFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(105, 32)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(84, 20)
        Me.txtTo.TabIndex = 3
        Me.txtTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkTrasparent
        '
        Me.chkTrasparent.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.chkTrasparent.AutoSize = True
        Me.chkTrasparent.Location = New System.Drawing.Point(198, 58)
        Me.chkTrasparent.Name = "chkTrasparent"
        Me.chkTrasparent.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkTrasparent.Size = New System.Drawing.Size(95, 17)
        Me.chkTrasparent.TabIndex = 9
        Me.chkTrasparent.Text = "chkTrasparent"
        Me.chkTrasparent.UseVisualStyleBackColor = True
        '
        'madDensitySlicing
        '
        Me.AcceptButton = Me.butSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butClose
        Me.ClientSize = New System.Drawing.Size(300, 101)
        Me.Controls.Add(Me.chkTrasparent)
        Me.Controls.Add(Me.txtTo)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.udTo)
        Me.Controls.Add(Me.udFrom)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.butSelect)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.lblFrom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "madDensitySlicing"
        Me.ShowInTaskbar = False
        Me.Text = "madDensitySlicing"
        CType(Me.udFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents butSelect As System.Windows.Forms.Button
    Friend WithEvents butClose As System.Windows.Forms.Button
    Friend WithEvents udFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents udTo As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents chkTrasparent As System.Windows.Forms.CheckBox
End Class
