Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class velmelinEditLegend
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
        Me.txtLegend = New System.Windows.Forms.TextBox()
        Me.lblLegend = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.lblClassifiers = New System.Windows.Forms.Label()
        Me.lblVelmelinLabel = New System.Windows.Forms.Label()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.txtClassifiers = New System.Windows.Forms.TextBox()
        Me.txtVELMELINLabel = New System.Windows.Forms.TextBox()
        Me.butAdd = New System.Windows.Forms.Button()
        Me.butDel = New System.Windows.Forms.Button()
        Me.butSave = New System.Windows.Forms.Button()
        Me.listClasses = New System.Windows.Forms.ListView()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.lblList = New System.Windows.Forms.Label()
        Me.butGiu = New System.Windows.Forms.Button()
        Me.butSu = New System.Windows.Forms.Button()
        Me.grpUserInfo = New System.Windows.Forms.GroupBox()
        Me.txtUserDescription = New System.Windows.Forms.TextBox()
        Me.txtUserLabel = New System.Windows.Forms.TextBox()
        Me.lblUserDescription = New System.Windows.Forms.Label()
        Me.lblUserLabel = New System.Windows.Forms.Label()
        Me.grpVelmelinInfo = New System.Windows.Forms.GroupBox()
        Me.lblRoot = New System.Windows.Forms.Label()
        Me.txtRoot = New System.Windows.Forms.TextBox()
        Me.grpUserInfo.SuspendLayout()
        Me.grpVelmelinInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtLegend
        '
        Me.txtLegend.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLegend.Location = New System.Drawing.Point(332, 6)
        Me.txtLegend.Name = "txtLegend"
        Me.txtLegend.ReadOnly = True
        Me.txtLegend.Size = New System.Drawing.Size(242, 20)
        Me.txtLegend.TabIndex = 0
        Me.txtLegend.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblLegend
        '
        Me.lblLegend.AutoSize = True
        Me.lblLegend.Location = New System.Drawing.Point(224, 9)
        Me.lblLegend.Name = "lblLegend"
        Me.lblLegend.Size = New System.Drawing.Size(43, 13)
        Me.lblLegend.TabIndex = 1
        Me.lblLegend.Text = "Legend"
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Location = New System.Drawing.Point(10, 19)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(32, 13)
        Me.lblCode.TabIndex = 3
        Me.lblCode.Text = "Code"
        '
        'lblClassifiers
        '
        Me.lblClassifiers.AutoSize = True
        Me.lblClassifiers.Location = New System.Drawing.Point(10, 45)
        Me.lblClassifiers.Name = "lblClassifiers"
        Me.lblClassifiers.Size = New System.Drawing.Size(53, 13)
        Me.lblClassifiers.TabIndex = 4
        Me.lblClassifiers.Text = "Classifiers"
        '
        'lblVelmelinLabel
        '
        Me.lblVelmelinLabel.AutoSize = True
        Me.lblVelmelinLabel.Location = New System.Drawing.Point(10, 71)
        Me.lblVelmelinLabel.Name = "lblVelmelinLabel"
        Me.lblVelmelinLabel.Size = New System.Drawing.Size(56, 13)
        Me.lblVelmelinLabel.TabIndex = 7
        Me.lblVelmelinLabel.Text = "VelmelinLabel"
        '
        'txtCode
        '
        Me.txtCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCode.Location = New System.Drawing.Point(118, 16)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(242, 20)
        Me.txtCode.TabIndex = 8
        '
        'txtClassifiers
        '
        Me.txtClassifiers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClassifiers.Location = New System.Drawing.Point(118, 42)
        Me.txtClassifiers.Name = "txtClassifiers"
        Me.txtClassifiers.Size = New System.Drawing.Size(242, 20)
        Me.txtClassifiers.TabIndex = 9
        '
        'txtVELMELINLabel
        '
        Me.txtVELMELINLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVELMELINLabel.Location = New System.Drawing.Point(118, 68)
        Me.txtVELMELINLabel.Name = "txtVELMELINLabel"
        Me.txtVELMELINLabel.Size = New System.Drawing.Size(242, 20)
        Me.txtVELMELINLabel.TabIndex = 12
        '
        'butAdd
        '
        Me.butAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butAdd.Location = New System.Drawing.Point(12, 309)
        Me.butAdd.Name = "butAdd"
        Me.butAdd.Size = New System.Drawing.Size(90, 24)
        Me.butAdd.TabIndex = 13
        Me.butAdd.Text = "Add"
        Me.butAdd.UseVisualStyleBackColor = True
        '
        'butDel
        '
        Me.butDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butDel.Location = New System.Drawing.Point(115, 310)
        Me.butDel.Name = "butDel"
        Me.butDel.Size = New System.Drawing.Size(90, 25)
        Me.butDel.TabIndex = 14
        Me.butDel.Text = "Del"
        Me.butDel.UseVisualStyleBackColor = True
        '
        'butSave
        '
        Me.butSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butSave.Location = New System.Drawing.Point(326, 308)
        Me.butSave.Name = "butSave"
        Me.butSave.Size = New System.Drawing.Size(121, 25)
        Me.butSave.TabIndex = 15
        Me.butSave.Text = "Save"
        Me.butSave.UseVisualStyleBackColor = True
        '
        'listClasses
        '
        Me.listClasses.Alignment = System.Windows.Forms.ListViewAlignment.Left
        Me.listClasses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.listClasses.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.listClasses.LabelWrap = False
        Me.listClasses.Location = New System.Drawing.Point(12, 25)
        Me.listClasses.MultiSelect = False
        Me.listClasses.Name = "listClasses"
        Me.listClasses.ShowGroups = False
        Me.listClasses.ShowItemToolTips = True
        Me.listClasses.Size = New System.Drawing.Size(193, 209)
        Me.listClasses.TabIndex = 17
        Me.listClasses.TileSize = New System.Drawing.Size(1000, 34)
        Me.listClasses.UseCompatibleStateImageBehavior = False
        Me.listClasses.View = System.Windows.Forms.View.Tile
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.Location = New System.Drawing.Point(453, 308)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(121, 25)
        Me.butCancel.TabIndex = 18
        Me.butCancel.Text = "Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'lblList
        '
        Me.lblList.AutoSize = True
        Me.lblList.Location = New System.Drawing.Point(12, 9)
        Me.lblList.Name = "lblList"
        Me.lblList.Size = New System.Drawing.Size(39, 13)
        Me.lblList.TabIndex = 19
        Me.lblList.Text = "Label1"
        '
        'butGiu
        '
        Me.butGiu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butGiu.Location = New System.Drawing.Point(115, 279)
        Me.butGiu.Name = "butGiu"
        Me.butGiu.Size = New System.Drawing.Size(90, 25)
        Me.butGiu.TabIndex = 21
        Me.butGiu.Text = "Giu"
        Me.butGiu.UseVisualStyleBackColor = True
        '
        'butSu
        '
        Me.butSu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butSu.Location = New System.Drawing.Point(12, 279)
        Me.butSu.Name = "butSu"
        Me.butSu.Size = New System.Drawing.Size(90, 24)
        Me.butSu.TabIndex = 20
        Me.butSu.Text = "Su"
        Me.butSu.UseVisualStyleBackColor = True
        '
        'grpUserInfo
        '
        Me.grpUserInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpUserInfo.Controls.Add(Me.txtUserDescription)
        Me.grpUserInfo.Controls.Add(Me.txtUserLabel)
        Me.grpUserInfo.Controls.Add(Me.lblUserDescription)
        Me.grpUserInfo.Controls.Add(Me.lblUserLabel)
        Me.grpUserInfo.Location = New System.Drawing.Point(214, 50)
        Me.grpUserInfo.Name = "grpUserInfo"
        Me.grpUserInfo.Size = New System.Drawing.Size(366, 72)
        Me.grpUserInfo.TabIndex = 22
        Me.grpUserInfo.TabStop = False
        Me.grpUserInfo.Text = "User information"
        '
        'txtUserDescription
        '
        Me.txtUserDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserDescription.Location = New System.Drawing.Point(118, 45)
        Me.txtUserDescription.Name = "txtUserDescription"
        Me.txtUserDescription.Size = New System.Drawing.Size(242, 20)
        Me.txtUserDescription.TabIndex = 15
        '
        'txtUserLabel
        '
        Me.txtUserLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserLabel.Location = New System.Drawing.Point(118, 19)
        Me.txtUserLabel.Name = "txtUserLabel"
        Me.txtUserLabel.Size = New System.Drawing.Size(242, 20)
        Me.txtUserLabel.TabIndex = 14
        '
        'lblUserDescription
        '
        Me.lblUserDescription.AutoSize = True
        Me.lblUserDescription.Location = New System.Drawing.Point(10, 48)
        Me.lblUserDescription.Name = "lblUserDescription"
        Me.lblUserDescription.Size = New System.Drawing.Size(82, 13)
        Me.lblUserDescription.TabIndex = 13
        Me.lblUserDescription.Text = "UserDescription"
        '
        'lblUserLabel
        '
        Me.lblUserLabel.AutoSize = True
        Me.lblUserLabel.Location = New System.Drawing.Point(10, 22)
        Me.lblUserLabel.Name = "lblUserLabel"
        Me.lblUserLabel.Size = New System.Drawing.Size(55, 13)
        Me.lblUserLabel.TabIndex = 12
        Me.lblUserLabel.Text = "UserLabel"
        '
        'grpVelmelinInfo
        '
        Me.grpVelmelinInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpVelmelinInfo.Controls.Add(Me.txtVELMELINLabel)
        Me.grpVelmelinInfo.Controls.Add(Me.txtClassifiers)
        Me.grpVelmelinInfo.Controls.Add(Me.txtCode)
        Me.grpVelmelinInfo.Controls.Add(Me.lblVelmelinLabel)
        Me.grpVelmelinInfo.Controls.Add(Me.lblClassifiers)
        Me.grpVelmelinInfo.Controls.Add(Me.lblCode)
        Me.grpVelmelinInfo.Location = New System.Drawing.Point(214, 138)
        Me.grpVelmelinInfo.Name = "grpVelmelinInfo"
        Me.grpVelmelinInfo.Size = New System.Drawing.Size(366, 96)
        Me.grpVelmelinInfo.TabIndex = 23
        Me.grpVelmelinInfo.TabStop = False
        Me.grpVelmelinInfo.Text = "grpVelmelinInfo"
        '
        'lblRoot
        '
        Me.lblRoot.AutoSize = True
        Me.lblRoot.Location = New System.Drawing.Point(224, 250)
        Me.lblRoot.Name = "lblRoot"
        Me.lblRoot.Size = New System.Drawing.Size(43, 13)
        Me.lblRoot.TabIndex = 24
        Me.lblRoot.Text = "Legend"
        '
        'txtRoot
        '
        Me.txtRoot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRoot.Location = New System.Drawing.Point(332, 243)
        Me.txtRoot.Name = "txtRoot"
        Me.txtRoot.Size = New System.Drawing.Size(76, 20)
        Me.txtRoot.TabIndex = 25
        '
        'velmelinEditLegend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 374)
        Me.Controls.Add(Me.txtRoot)
        Me.Controls.Add(Me.lblRoot)
        Me.Controls.Add(Me.grpVelmelinInfo)
        Me.Controls.Add(Me.grpUserInfo)
        Me.Controls.Add(Me.butGiu)
        Me.Controls.Add(Me.butSu)
        Me.Controls.Add(Me.lblList)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.listClasses)
        Me.Controls.Add(Me.butSave)
        Me.Controls.Add(Me.butDel)
        Me.Controls.Add(Me.butAdd)
        Me.Controls.Add(Me.lblLegend)
        Me.Controls.Add(Me.txtLegend)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "velmelinEditLegend"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "velmelinEditLegend"
        Me.grpUserInfo.ResumeLayout(False)
        Me.grpUserInfo.PerformLayout()
        Me.grpVelmelinInfo.ResumeLayout(False)
        Me.grpVelmelinInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLegend As System.Windows.Forms.TextBox
    Friend WithEvents lblLegend As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents lblClassifiers As System.Windows.Forms.Label
    Friend WithEvents lblVelmelinLabel As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents txtClassifiers As System.Windows.Forms.TextBox
    Friend WithEvents txtVELMELINLabel As System.Windows.Forms.TextBox
    Friend WithEvents butAdd As System.Windows.Forms.Button
    Friend WithEvents butDel As System.Windows.Forms.Button
    Friend WithEvents butSave As System.Windows.Forms.Button
    Friend WithEvents listClasses As System.Windows.Forms.ListView
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents lblList As System.Windows.Forms.Label
    Friend WithEvents butGiu As System.Windows.Forms.Button
    Friend WithEvents butSu As System.Windows.Forms.Button
    Friend WithEvents grpUserInfo As System.Windows.Forms.GroupBox
    Friend WithEvents txtUserDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtUserLabel As System.Windows.Forms.TextBox
    Friend WithEvents lblUserDescription As System.Windows.Forms.Label
    Friend WithEvents lblUserLabel As System.Windows.Forms.Label
    Friend WithEvents grpVelmelinInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblRoot As System.Windows.Forms.Label
    Friend WithEvents txtRoot As System.Windows.Forms.TextBox
End Class
