<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class velmelinSetCoverSettings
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
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"A", "AA"}, -1)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("B")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("C")
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("D")
        Me.lblCoverage = New System.Windows.Forms.Label()
        Me.lblDiameter = New System.Windows.Forms.Label()
        Me.tbCoverage = New System.Windows.Forms.TrackBar()
        Me.chkCoverage = New System.Windows.Forms.CheckBox()
        Me.btApply = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.txtDiameterIntervals = New System.Windows.Forms.TextBox()
        Me.chkDiameter = New System.Windows.Forms.CheckBox()
        Me.tbDiameter = New System.Windows.Forms.TrackBar()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.txtHeightIntervals = New System.Windows.Forms.TextBox()
        Me.tbHeight = New System.Windows.Forms.TrackBar()
        Me.tvCoverageIntervals = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.txtTo = New System.Windows.Forms.TextBox()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.btUpdate = New System.Windows.Forms.Button()
        Me.btSplit = New System.Windows.Forms.Button()
        CType(Me.tbCoverage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCoverage
        '
        Me.lblCoverage.AutoSize = True
        Me.lblCoverage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCoverage.Location = New System.Drawing.Point(14, 9)
        Me.lblCoverage.Name = "lblCoverage"
        Me.lblCoverage.Size = New System.Drawing.Size(63, 13)
        Me.lblCoverage.TabIndex = 0
        Me.lblCoverage.Text = "lblCoverage"
        '
        'lblDiameter
        '
        Me.lblDiameter.AutoSize = True
        Me.lblDiameter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDiameter.Location = New System.Drawing.Point(323, 9)
        Me.lblDiameter.Name = "lblDiameter"
        Me.lblDiameter.Size = New System.Drawing.Size(59, 13)
        Me.lblDiameter.TabIndex = 1
        Me.lblDiameter.Text = "lblDiameter"
        '
        'tbCoverage
        '
        Me.tbCoverage.Location = New System.Drawing.Point(8, 31)
        Me.tbCoverage.Maximum = 100
        Me.tbCoverage.Minimum = 1
        Me.tbCoverage.Name = "tbCoverage"
        Me.tbCoverage.Size = New System.Drawing.Size(273, 45)
        Me.tbCoverage.TabIndex = 2
        Me.tbCoverage.TickFrequency = 5
        Me.tbCoverage.Value = 20
        '
        'chkCoverage
        '
        Me.chkCoverage.AutoSize = True
        Me.chkCoverage.Location = New System.Drawing.Point(185, 8)
        Me.chkCoverage.Name = "chkCoverage"
        Me.chkCoverage.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkCoverage.Size = New System.Drawing.Size(90, 17)
        Me.chkCoverage.TabIndex = 3
        Me.chkCoverage.Text = "chkCoverage"
        Me.chkCoverage.UseVisualStyleBackColor = True
        '
        'btApply
        '
        Me.btApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btApply.Location = New System.Drawing.Point(153, 496)
        Me.btApply.Name = "btApply"
        Me.btApply.Size = New System.Drawing.Size(121, 34)
        Me.btApply.TabIndex = 5
        Me.btApply.Text = "btApply"
        Me.btApply.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(17, 496)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(121, 34)
        Me.btCancel.TabIndex = 6
        Me.btCancel.Text = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'txtDiameterIntervals
        '
        Me.txtDiameterIntervals.Location = New System.Drawing.Point(326, 86)
        Me.txtDiameterIntervals.Multiline = True
        Me.txtDiameterIntervals.Name = "txtDiameterIntervals"
        Me.txtDiameterIntervals.ReadOnly = True
        Me.txtDiameterIntervals.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDiameterIntervals.Size = New System.Drawing.Size(258, 167)
        Me.txtDiameterIntervals.TabIndex = 9
        '
        'chkDiameter
        '
        Me.chkDiameter.AutoSize = True
        Me.chkDiameter.Location = New System.Drawing.Point(494, 8)
        Me.chkDiameter.Name = "chkDiameter"
        Me.chkDiameter.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkDiameter.Size = New System.Drawing.Size(86, 17)
        Me.chkDiameter.TabIndex = 8
        Me.chkDiameter.Text = "chkDiameter"
        Me.chkDiameter.UseVisualStyleBackColor = True
        '
        'tbDiameter
        '
        Me.tbDiameter.LargeChange = 250
        Me.tbDiameter.Location = New System.Drawing.Point(317, 31)
        Me.tbDiameter.Maximum = 2500
        Me.tbDiameter.Minimum = 1
        Me.tbDiameter.Name = "tbDiameter"
        Me.tbDiameter.Size = New System.Drawing.Size(273, 45)
        Me.tbDiameter.SmallChange = 5
        Me.tbDiameter.TabIndex = 7
        Me.tbDiameter.TickFrequency = 50
        Me.tbDiameter.Value = 50
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHeight.Location = New System.Drawing.Point(323, 273)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(48, 13)
        Me.lblHeight.TabIndex = 10
        Me.lblHeight.Text = "lblHeight"
        '
        'txtHeightIntervals
        '
        Me.txtHeightIntervals.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtHeightIntervals.Location = New System.Drawing.Point(326, 347)
        Me.txtHeightIntervals.Multiline = True
        Me.txtHeightIntervals.Name = "txtHeightIntervals"
        Me.txtHeightIntervals.ReadOnly = True
        Me.txtHeightIntervals.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtHeightIntervals.Size = New System.Drawing.Size(258, 183)
        Me.txtHeightIntervals.TabIndex = 12
        '
        'tbHeight
        '
        Me.tbHeight.LargeChange = 100
        Me.tbHeight.Location = New System.Drawing.Point(317, 293)
        Me.tbHeight.Maximum = 1000
        Me.tbHeight.Name = "tbHeight"
        Me.tbHeight.Size = New System.Drawing.Size(273, 45)
        Me.tbHeight.SmallChange = 5
        Me.tbHeight.TabIndex = 14
        Me.tbHeight.TickFrequency = 20
        Me.tbHeight.Value = 75
        '
        'tvCoverageIntervals
        '
        Me.tvCoverageIntervals.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvCoverageIntervals.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.tvCoverageIntervals.FullRowSelect = True
        Me.tvCoverageIntervals.GridLines = True
        Me.tvCoverageIntervals.HideSelection = False
        ListViewItem3.StateImageIndex = 0
        ListViewItem4.StateImageIndex = 0
        ListViewItem5.StateImageIndex = 0
        ListViewItem6.StateImageIndex = 0
        Me.tvCoverageIntervals.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6})
        Me.tvCoverageIntervals.Location = New System.Drawing.Point(17, 154)
        Me.tvCoverageIntervals.MultiSelect = False
        Me.tvCoverageIntervals.Name = "tvCoverageIntervals"
        Me.tvCoverageIntervals.Size = New System.Drawing.Size(257, 324)
        Me.tvCoverageIntervals.TabIndex = 16
        Me.tvCoverageIntervals.UseCompatibleStateImageBehavior = False
        Me.tvCoverageIntervals.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "From"
        Me.ColumnHeader3.Width = 115
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "To"
        Me.ColumnHeader4.Width = 158
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.Location = New System.Drawing.Point(14, 86)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(40, 13)
        Me.lblFrom.TabIndex = 17
        Me.lblFrom.Text = "lblFrom"
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.Location = New System.Drawing.Point(14, 115)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(30, 13)
        Me.lblTo.TabIndex = 18
        Me.lblTo.Text = "lblTo"
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(70, 112)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(68, 20)
        Me.txtTo.TabIndex = 19
        Me.txtTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(70, 83)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(68, 20)
        Me.txtFrom.TabIndex = 20
        Me.txtFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btUpdate
        '
        Me.btUpdate.Location = New System.Drawing.Point(163, 83)
        Me.btUpdate.Name = "btUpdate"
        Me.btUpdate.Size = New System.Drawing.Size(111, 25)
        Me.btUpdate.TabIndex = 21
        Me.btUpdate.Text = "btUpdate"
        Me.btUpdate.UseVisualStyleBackColor = True
        '
        'btSplit
        '
        Me.btSplit.Location = New System.Drawing.Point(163, 112)
        Me.btSplit.Name = "btSplit"
        Me.btSplit.Size = New System.Drawing.Size(111, 25)
        Me.btSplit.TabIndex = 22
        Me.btSplit.Text = "btSplit"
        Me.btSplit.UseVisualStyleBackColor = True
        '
        'velmelinSetCoverSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(596, 542)
        Me.Controls.Add(Me.btSplit)
        Me.Controls.Add(Me.btUpdate)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.txtTo)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.lblFrom)
        Me.Controls.Add(Me.tvCoverageIntervals)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btApply)
        Me.Controls.Add(Me.chkCoverage)
        Me.Controls.Add(Me.tbCoverage)
        Me.Controls.Add(Me.lblCoverage)
        Me.Controls.Add(Me.txtHeightIntervals)
        Me.Controls.Add(Me.lblHeight)
        Me.Controls.Add(Me.txtDiameterIntervals)
        Me.Controls.Add(Me.chkDiameter)
        Me.Controls.Add(Me.tbDiameter)
        Me.Controls.Add(Me.lblDiameter)
        Me.Controls.Add(Me.tbHeight)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "velmelinSetCoverSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "velmelinSetCoverSettings"
        CType(Me.tbCoverage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCoverage As System.Windows.Forms.Label
    Friend WithEvents lblDiameter As System.Windows.Forms.Label
    Friend WithEvents tbCoverage As System.Windows.Forms.TrackBar
    Friend WithEvents chkCoverage As System.Windows.Forms.CheckBox
    Friend WithEvents btApply As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents txtDiameterIntervals As System.Windows.Forms.TextBox
    Friend WithEvents chkDiameter As System.Windows.Forms.CheckBox
    Friend WithEvents tbDiameter As System.Windows.Forms.TrackBar
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents txtHeightIntervals As System.Windows.Forms.TextBox
    Friend WithEvents tbHeight As System.Windows.Forms.TrackBar
    Friend WithEvents tvCoverageIntervals As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents btUpdate As System.Windows.Forms.Button
    Friend WithEvents btSplit As System.Windows.Forms.Button
End Class
