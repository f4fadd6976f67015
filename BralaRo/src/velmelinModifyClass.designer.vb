<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class velmelinModifyClass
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(velmelinModifyClass))
        Me.lblBasicObject = New System.Windows.Forms.Label
        Me.chkSaveDiam = New System.Windows.Forms.CheckBox
        Me.chkSavePerc = New System.Windows.Forms.CheckBox
        Me.btSettings = New System.Windows.Forms.Button
        Me.btCode = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.tvMods = New System.Windows.Forms.TreeView
        Me.btDelete = New System.Windows.Forms.Button
        Me.panelCode = New System.Windows.Forms.Panel
        Me.txtSaveHeight = New System.Windows.Forms.TextBox
        Me.txtSaveDiam = New System.Windows.Forms.TextBox
        Me.txtSavePerc = New System.Windows.Forms.TextBox
        Me.lblSaveInfo = New System.Windows.Forms.Label
        Me.chkSaveHeight = New System.Windows.Forms.CheckBox
        Me.btGraphClass = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btSaveTemplate = New System.Windows.Forms.Button
        Me.panelCode.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblBasicObject
        '
        Me.lblBasicObject.AutoSize = True
        Me.lblBasicObject.Location = New System.Drawing.Point(12, 6)
        Me.lblBasicObject.Name = "lblBasicObject"
        Me.lblBasicObject.Size = New System.Drawing.Size(74, 13)
        Me.lblBasicObject.TabIndex = 51
        Me.lblBasicObject.Text = "lblBasicObject"
        '
        'chkSaveDiam
        '
        Me.chkSaveDiam.AutoSize = True
        Me.chkSaveDiam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSaveDiam.Location = New System.Drawing.Point(3, 60)
        Me.chkSaveDiam.Name = "chkSaveDiam"
        Me.chkSaveDiam.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkSaveDiam.Size = New System.Drawing.Size(93, 17)
        Me.chkSaveDiam.TabIndex = 47
        Me.chkSaveDiam.Text = "chkSaveDiam"
        Me.chkSaveDiam.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSaveDiam.UseVisualStyleBackColor = True
        '
        'chkSavePerc
        '
        Me.chkSavePerc.AutoSize = True
        Me.chkSavePerc.Checked = True
        Me.chkSavePerc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSavePerc.Location = New System.Drawing.Point(3, 16)
        Me.chkSavePerc.Name = "chkSavePerc"
        Me.chkSavePerc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSavePerc.Size = New System.Drawing.Size(91, 17)
        Me.chkSavePerc.TabIndex = 46
        Me.chkSavePerc.Text = "chkSavePerc"
        Me.chkSavePerc.UseVisualStyleBackColor = True
        '
        'btSettings
        '
        Me.btSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSettings.Location = New System.Drawing.Point(273, 274)
        Me.btSettings.Name = "btSettings"
        Me.btSettings.Size = New System.Drawing.Size(144, 24)
        Me.btSettings.TabIndex = 53
        Me.btSettings.Text = "btSettings"
        Me.btSettings.UseVisualStyleBackColor = True
        '
        'btCode
        '
        Me.btCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCode.Location = New System.Drawing.Point(3, 152)
        Me.btCode.Name = "btCode"
        Me.btCode.Size = New System.Drawing.Size(144, 24)
        Me.btCode.TabIndex = 54
        Me.btCode.Text = "btCode"
        Me.btCode.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(273, 304)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(144, 24)
        Me.btCancel.TabIndex = 55
        Me.btCancel.Text = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'tvMods
        '
        Me.tvMods.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tvMods.FullRowSelect = True
        Me.tvMods.HideSelection = False
        Me.tvMods.Location = New System.Drawing.Point(10, 25)
        Me.tvMods.Name = "tvMods"
        Me.tvMods.ShowNodeToolTips = True
        Me.tvMods.Size = New System.Drawing.Size(248, 304)
        Me.tvMods.TabIndex = 56
        '
        'btDelete
        '
        Me.btDelete.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDelete.Location = New System.Drawing.Point(273, 25)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(144, 24)
        Me.btDelete.TabIndex = 57
        Me.btDelete.Text = "btDelete"
        Me.btDelete.UseVisualStyleBackColor = True
        '
        'panelCode
        '
        Me.panelCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelCode.Controls.Add(Me.txtSaveHeight)
        Me.panelCode.Controls.Add(Me.txtSaveDiam)
        Me.panelCode.Controls.Add(Me.txtSavePerc)
        Me.panelCode.Controls.Add(Me.lblSaveInfo)
        Me.panelCode.Controls.Add(Me.chkSavePerc)
        Me.panelCode.Controls.Add(Me.chkSaveDiam)
        Me.panelCode.Controls.Add(Me.chkSaveHeight)
        Me.panelCode.Controls.Add(Me.btCode)
        Me.panelCode.Location = New System.Drawing.Point(269, 55)
        Me.panelCode.Name = "panelCode"
        Me.panelCode.Size = New System.Drawing.Size(152, 184)
        Me.panelCode.TabIndex = 58
        '
        'txtSaveHeight
        '
        Me.txtSaveHeight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSaveHeight.Location = New System.Drawing.Point(23, 120)
        Me.txtSaveHeight.Name = "txtSaveHeight"
        Me.txtSaveHeight.Size = New System.Drawing.Size(119, 20)
        Me.txtSaveHeight.TabIndex = 58
        Me.txtSaveHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSaveDiam
        '
        Me.txtSaveDiam.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSaveDiam.Location = New System.Drawing.Point(23, 76)
        Me.txtSaveDiam.Name = "txtSaveDiam"
        Me.txtSaveDiam.Size = New System.Drawing.Size(119, 20)
        Me.txtSaveDiam.TabIndex = 57
        Me.txtSaveDiam.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSavePerc
        '
        Me.txtSavePerc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSavePerc.Location = New System.Drawing.Point(23, 32)
        Me.txtSavePerc.Name = "txtSavePerc"
        Me.txtSavePerc.Size = New System.Drawing.Size(119, 20)
        Me.txtSavePerc.TabIndex = 56
        Me.txtSavePerc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblSaveInfo
        '
        Me.lblSaveInfo.AutoSize = True
        Me.lblSaveInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblSaveInfo.Name = "lblSaveInfo"
        Me.lblSaveInfo.Size = New System.Drawing.Size(60, 13)
        Me.lblSaveInfo.TabIndex = 55
        Me.lblSaveInfo.Text = "lblSaveInfo"
        '
        'chkSaveHeight
        '
        Me.chkSaveHeight.AutoSize = True
        Me.chkSaveHeight.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSaveHeight.Location = New System.Drawing.Point(3, 104)
        Me.chkSaveHeight.Name = "chkSaveHeight"
        Me.chkSaveHeight.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkSaveHeight.Size = New System.Drawing.Size(100, 17)
        Me.chkSaveHeight.TabIndex = 48
        Me.chkSaveHeight.Text = "chkSaveHeight"
        Me.chkSaveHeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSaveHeight.UseVisualStyleBackColor = True
        '
        'btGraphClass
        '
        Me.btGraphClass.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btGraphClass.BackColor = System.Drawing.SystemColors.Control
        Me.btGraphClass.Image = CType(resources.GetObject("btGraphClass.Image"), System.Drawing.Image)
        Me.btGraphClass.Location = New System.Drawing.Point(184, 304)
        Me.btGraphClass.Name = "btGraphClass"
        Me.btGraphClass.Size = New System.Drawing.Size(31, 20)
        Me.btGraphClass.TabIndex = 60
        Me.btGraphClass.TabStop = False
        Me.btGraphClass.UseVisualStyleBackColor = False
        '
        'btSaveTemplate
        '
        Me.btSaveTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btSaveTemplate.BackColor = System.Drawing.SystemColors.Control
        Me.btSaveTemplate.Image = Global.BralaRo.My.Resources.Resources.Save
        Me.btSaveTemplate.Location = New System.Drawing.Point(221, 304)
        Me.btSaveTemplate.Name = "btSaveTemplate"
        Me.btSaveTemplate.Size = New System.Drawing.Size(31, 20)
        Me.btSaveTemplate.TabIndex = 61
        Me.btSaveTemplate.TabStop = False
        Me.btSaveTemplate.UseVisualStyleBackColor = False
        '
        'velmelinModifyClass
        '
        Me.AcceptButton = Me.btCode
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(434, 337)
        Me.Controls.Add(Me.btSaveTemplate)
        Me.Controls.Add(Me.btGraphClass)
        Me.Controls.Add(Me.panelCode)
        Me.Controls.Add(Me.btDelete)
        Me.Controls.Add(Me.tvMods)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btSettings)
        Me.Controls.Add(Me.lblBasicObject)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "velmelinModifyClass"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "velmelinModifyClass"
        Me.panelCode.ResumeLayout(False)
        Me.panelCode.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBasicObject As System.Windows.Forms.Label
    Friend WithEvents chkSaveDiam As System.Windows.Forms.CheckBox
    Friend WithEvents chkSavePerc As System.Windows.Forms.CheckBox
    Friend WithEvents btSettings As System.Windows.Forms.Button
    Friend WithEvents btCode As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents tvMods As System.Windows.Forms.TreeView
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents panelCode As System.Windows.Forms.Panel
    Friend WithEvents chkSaveHeight As System.Windows.Forms.CheckBox
    Friend WithEvents lblSaveInfo As System.Windows.Forms.Label
    Friend WithEvents txtSavePerc As System.Windows.Forms.TextBox
    Friend WithEvents txtSaveHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtSaveDiam As System.Windows.Forms.TextBox
    Friend WithEvents btGraphClass As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btSaveTemplate As System.Windows.Forms.Button

End Class
