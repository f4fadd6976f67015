<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class velmelinChangeSettings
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.grRef2 = New System.Windows.Forms.GroupBox()
        Me.lblDiam2 = New System.Windows.Forms.Label()
        Me.chkDate2 = New System.Windows.Forms.CheckBox()
        Me.dtp2 = New System.Windows.Forms.DateTimePicker()
        Me.ref2 = New System.Windows.Forms.CheckBox()
        Me.chk2 = New System.Windows.Forms.CheckBox()
        Me.lblPerc2 = New System.Windows.Forms.Label()
        Me.lblUser2 = New System.Windows.Forms.Label()
        Me.lblCode2 = New System.Windows.Forms.Label()
        Me.cmbPerc2 = New System.Windows.Forms.ComboBox()
        Me.cmbUser2 = New System.Windows.Forms.ComboBox()
        Me.cmbCode2 = New System.Windows.Forms.ComboBox()
        Me.grRef1 = New System.Windows.Forms.GroupBox()
        Me.lblDiam1 = New System.Windows.Forms.Label()
        Me.chkDate1 = New System.Windows.Forms.CheckBox()
        Me.dtp1 = New System.Windows.Forms.DateTimePicker()
        Me.ref1 = New System.Windows.Forms.CheckBox()
        Me.chk1 = New System.Windows.Forms.CheckBox()
        Me.lblPerc1 = New System.Windows.Forms.Label()
        Me.lblUser1 = New System.Windows.Forms.Label()
        Me.lblCode1 = New System.Windows.Forms.Label()
        Me.cmbPerc1 = New System.Windows.Forms.ComboBox()
        Me.cmbUser1 = New System.Windows.Forms.ComboBox()
        Me.cmbCode1 = New System.Windows.Forms.ComboBox()
        Me.grRef3 = New System.Windows.Forms.GroupBox()
        Me.lblDiam3 = New System.Windows.Forms.Label()
        Me.chkDate3 = New System.Windows.Forms.CheckBox()
        Me.dtp3 = New System.Windows.Forms.DateTimePicker()
        Me.ref3 = New System.Windows.Forms.CheckBox()
        Me.chk3 = New System.Windows.Forms.CheckBox()
        Me.lblPerc3 = New System.Windows.Forms.Label()
        Me.lblUser3 = New System.Windows.Forms.Label()
        Me.lblCode3 = New System.Windows.Forms.Label()
        Me.cmbPerc3 = New System.Windows.Forms.ComboBox()
        Me.cmbUser3 = New System.Windows.Forms.ComboBox()
        Me.cmbCode3 = New System.Windows.Forms.ComboBox()
        Me.grRef4 = New System.Windows.Forms.GroupBox()
        Me.lblDiam4 = New System.Windows.Forms.Label()
        Me.chkDate4 = New System.Windows.Forms.CheckBox()
        Me.dtp4 = New System.Windows.Forms.DateTimePicker()
        Me.ref4 = New System.Windows.Forms.CheckBox()
        Me.chk4 = New System.Windows.Forms.CheckBox()
        Me.lblPerc4 = New System.Windows.Forms.Label()
        Me.lblUser4 = New System.Windows.Forms.Label()
        Me.lblCode4 = New System.Windows.Forms.Label()
        Me.cmbPerc4 = New System.Windows.Forms.ComboBox()
        Me.cmbUser4 = New System.Windows.Forms.ComboBox()
        Me.cmbCode4 = New System.Windows.Forms.ComboBox()
        Me.btApply = New System.Windows.Forms.Button()
        Me.btNew = New System.Windows.Forms.Button()
        Me.chkMaskFields = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkStandardSingle = New System.Windows.Forms.CheckBox()
        Me.lblStandardSingle = New System.Windows.Forms.Label()
        Me.chkVelmelinSingle = New System.Windows.Forms.CheckBox()
        Me.lblVelmelinSingle = New System.Windows.Forms.Label()
        Me.chkVelmelinMultiple = New System.Windows.Forms.CheckBox()
        Me.lblVelmelinMultiple = New System.Windows.Forms.Label()
        Me.cmbDiam1 = New System.Windows.Forms.ComboBox()
        Me.cmbDiam2 = New System.Windows.Forms.ComboBox()
        Me.cmbDiam3 = New System.Windows.Forms.ComboBox()
        Me.cmbDiam4 = New System.Windows.Forms.ComboBox()
        Me.grRef2.SuspendLayout()
        Me.grRef1.SuspendLayout()
        Me.grRef3.SuspendLayout()
        Me.grRef4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(285, 498)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(113, 25)
        Me.btCancel.TabIndex = 8
        Me.btCancel.Text = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'grRef2
        '
        Me.grRef2.Controls.Add(Me.cmbDiam2)
        Me.grRef2.Controls.Add(Me.lblDiam2)
        Me.grRef2.Controls.Add(Me.chkDate2)
        Me.grRef2.Controls.Add(Me.dtp2)
        Me.grRef2.Controls.Add(Me.ref2)
        Me.grRef2.Controls.Add(Me.chk2)
        Me.grRef2.Controls.Add(Me.lblPerc2)
        Me.grRef2.Controls.Add(Me.lblUser2)
        Me.grRef2.Controls.Add(Me.lblCode2)
        Me.grRef2.Controls.Add(Me.cmbPerc2)
        Me.grRef2.Controls.Add(Me.cmbUser2)
        Me.grRef2.Controls.Add(Me.cmbCode2)
        Me.grRef2.Location = New System.Drawing.Point(276, 0)
        Me.grRef2.Name = "grRef2"
        Me.grRef2.Size = New System.Drawing.Size(267, 184)
        Me.grRef2.TabIndex = 17
        Me.grRef2.TabStop = False
        Me.grRef2.Text = "grRef2"
        '
        'lblDiam2
        '
        Me.lblDiam2.AutoSize = True
        Me.lblDiam2.Location = New System.Drawing.Point(6, 103)
        Me.lblDiam2.Name = "lblDiam2"
        Me.lblDiam2.Size = New System.Drawing.Size(39, 13)
        Me.lblDiam2.TabIndex = 47
        Me.lblDiam2.Text = "Label1"
        '
        'chkDate2
        '
        Me.chkDate2.AutoSize = True
        Me.chkDate2.Location = New System.Drawing.Point(9, 156)
        Me.chkDate2.Name = "chkDate2"
        Me.chkDate2.Size = New System.Drawing.Size(81, 17)
        Me.chkDate2.TabIndex = 46
        Me.chkDate2.Text = "CheckBox1"
        Me.chkDate2.UseVisualStyleBackColor = True
        '
        'dtp2
        '
        Me.dtp2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp2.Location = New System.Drawing.Point(153, 153)
        Me.dtp2.Name = "dtp2"
        Me.dtp2.Size = New System.Drawing.Size(103, 20)
        Me.dtp2.TabIndex = 45
        Me.dtp2.Visible = False
        '
        'ref2
        '
        Me.ref2.AutoSize = True
        Me.ref2.Location = New System.Drawing.Point(96, 128)
        Me.ref2.Name = "ref2"
        Me.ref2.Size = New System.Drawing.Size(81, 17)
        Me.ref2.TabIndex = 26
        Me.ref2.Text = "CheckBox1"
        Me.ref2.UseVisualStyleBackColor = True
        Me.ref2.Visible = False
        '
        'chk2
        '
        Me.chk2.AutoSize = True
        Me.chk2.Location = New System.Drawing.Point(9, 128)
        Me.chk2.Name = "chk2"
        Me.chk2.Size = New System.Drawing.Size(81, 17)
        Me.chk2.TabIndex = 25
        Me.chk2.Text = "CheckBox1"
        Me.chk2.UseVisualStyleBackColor = True
        '
        'lblPerc2
        '
        Me.lblPerc2.AutoSize = True
        Me.lblPerc2.Location = New System.Drawing.Point(6, 76)
        Me.lblPerc2.Name = "lblPerc2"
        Me.lblPerc2.Size = New System.Drawing.Size(39, 13)
        Me.lblPerc2.TabIndex = 24
        Me.lblPerc2.Text = "Label1"
        '
        'lblUser2
        '
        Me.lblUser2.AutoSize = True
        Me.lblUser2.Location = New System.Drawing.Point(6, 49)
        Me.lblUser2.Name = "lblUser2"
        Me.lblUser2.Size = New System.Drawing.Size(39, 13)
        Me.lblUser2.TabIndex = 23
        Me.lblUser2.Text = "Label1"
        '
        'lblCode2
        '
        Me.lblCode2.AutoSize = True
        Me.lblCode2.Location = New System.Drawing.Point(6, 22)
        Me.lblCode2.Name = "lblCode2"
        Me.lblCode2.Size = New System.Drawing.Size(39, 13)
        Me.lblCode2.TabIndex = 22
        Me.lblCode2.Text = "Label1"
        '
        'cmbPerc2
        '
        Me.cmbPerc2.FormattingEnabled = True
        Me.cmbPerc2.Location = New System.Drawing.Point(95, 73)
        Me.cmbPerc2.Name = "cmbPerc2"
        Me.cmbPerc2.Size = New System.Drawing.Size(161, 21)
        Me.cmbPerc2.TabIndex = 12
        '
        'cmbUser2
        '
        Me.cmbUser2.FormattingEnabled = True
        Me.cmbUser2.Location = New System.Drawing.Point(95, 46)
        Me.cmbUser2.Name = "cmbUser2"
        Me.cmbUser2.Size = New System.Drawing.Size(161, 21)
        Me.cmbUser2.TabIndex = 11
        '
        'cmbCode2
        '
        Me.cmbCode2.FormattingEnabled = True
        Me.cmbCode2.Location = New System.Drawing.Point(95, 19)
        Me.cmbCode2.Name = "cmbCode2"
        Me.cmbCode2.Size = New System.Drawing.Size(161, 21)
        Me.cmbCode2.TabIndex = 10
        '
        'grRef1
        '
        Me.grRef1.Controls.Add(Me.cmbDiam1)
        Me.grRef1.Controls.Add(Me.lblDiam1)
        Me.grRef1.Controls.Add(Me.chkDate1)
        Me.grRef1.Controls.Add(Me.dtp1)
        Me.grRef1.Controls.Add(Me.ref1)
        Me.grRef1.Controls.Add(Me.chk1)
        Me.grRef1.Controls.Add(Me.lblPerc1)
        Me.grRef1.Controls.Add(Me.lblUser1)
        Me.grRef1.Controls.Add(Me.lblCode1)
        Me.grRef1.Controls.Add(Me.cmbPerc1)
        Me.grRef1.Controls.Add(Me.cmbUser1)
        Me.grRef1.Controls.Add(Me.cmbCode1)
        Me.grRef1.Location = New System.Drawing.Point(3, 0)
        Me.grRef1.Name = "grRef1"
        Me.grRef1.Size = New System.Drawing.Size(267, 184)
        Me.grRef1.TabIndex = 18
        Me.grRef1.TabStop = False
        Me.grRef1.Text = "grRef1"
        '
        'lblDiam1
        '
        Me.lblDiam1.AutoSize = True
        Me.lblDiam1.Location = New System.Drawing.Point(6, 103)
        Me.lblDiam1.Name = "lblDiam1"
        Me.lblDiam1.Size = New System.Drawing.Size(39, 13)
        Me.lblDiam1.TabIndex = 45
        Me.lblDiam1.Text = "Label1"
        '
        'chkDate1
        '
        Me.chkDate1.AutoSize = True
        Me.chkDate1.Location = New System.Drawing.Point(9, 156)
        Me.chkDate1.Name = "chkDate1"
        Me.chkDate1.Size = New System.Drawing.Size(81, 17)
        Me.chkDate1.TabIndex = 44
        Me.chkDate1.Text = "CheckBox1"
        Me.chkDate1.UseVisualStyleBackColor = True
        '
        'dtp1
        '
        Me.dtp1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp1.Location = New System.Drawing.Point(155, 153)
        Me.dtp1.Name = "dtp1"
        Me.dtp1.Size = New System.Drawing.Size(103, 20)
        Me.dtp1.TabIndex = 43
        Me.dtp1.Visible = False
        '
        'ref1
        '
        Me.ref1.AutoSize = True
        Me.ref1.Location = New System.Drawing.Point(96, 128)
        Me.ref1.Name = "ref1"
        Me.ref1.Size = New System.Drawing.Size(81, 17)
        Me.ref1.TabIndex = 25
        Me.ref1.Text = "CheckBox1"
        Me.ref1.UseVisualStyleBackColor = True
        Me.ref1.Visible = False
        '
        'chk1
        '
        Me.chk1.AutoSize = True
        Me.chk1.Location = New System.Drawing.Point(9, 128)
        Me.chk1.Name = "chk1"
        Me.chk1.Size = New System.Drawing.Size(81, 17)
        Me.chk1.TabIndex = 24
        Me.chk1.Text = "CheckBox1"
        Me.chk1.UseVisualStyleBackColor = True
        '
        'lblPerc1
        '
        Me.lblPerc1.AutoSize = True
        Me.lblPerc1.Location = New System.Drawing.Point(6, 76)
        Me.lblPerc1.Name = "lblPerc1"
        Me.lblPerc1.Size = New System.Drawing.Size(39, 13)
        Me.lblPerc1.TabIndex = 23
        Me.lblPerc1.Text = "Label1"
        '
        'lblUser1
        '
        Me.lblUser1.AutoSize = True
        Me.lblUser1.Location = New System.Drawing.Point(6, 49)
        Me.lblUser1.Name = "lblUser1"
        Me.lblUser1.Size = New System.Drawing.Size(39, 13)
        Me.lblUser1.TabIndex = 22
        Me.lblUser1.Text = "Label1"
        '
        'lblCode1
        '
        Me.lblCode1.AutoSize = True
        Me.lblCode1.Location = New System.Drawing.Point(6, 22)
        Me.lblCode1.Name = "lblCode1"
        Me.lblCode1.Size = New System.Drawing.Size(39, 13)
        Me.lblCode1.TabIndex = 21
        Me.lblCode1.Text = "Label1"
        '
        'cmbPerc1
        '
        Me.cmbPerc1.FormattingEnabled = True
        Me.cmbPerc1.Location = New System.Drawing.Point(95, 73)
        Me.cmbPerc1.Name = "cmbPerc1"
        Me.cmbPerc1.Size = New System.Drawing.Size(163, 21)
        Me.cmbPerc1.TabIndex = 14
        '
        'cmbUser1
        '
        Me.cmbUser1.FormattingEnabled = True
        Me.cmbUser1.Location = New System.Drawing.Point(95, 46)
        Me.cmbUser1.Name = "cmbUser1"
        Me.cmbUser1.Size = New System.Drawing.Size(163, 21)
        Me.cmbUser1.TabIndex = 13
        '
        'cmbCode1
        '
        Me.cmbCode1.FormattingEnabled = True
        Me.cmbCode1.Location = New System.Drawing.Point(95, 19)
        Me.cmbCode1.Name = "cmbCode1"
        Me.cmbCode1.Size = New System.Drawing.Size(163, 21)
        Me.cmbCode1.TabIndex = 12
        '
        'grRef3
        '
        Me.grRef3.Controls.Add(Me.cmbDiam3)
        Me.grRef3.Controls.Add(Me.lblDiam3)
        Me.grRef3.Controls.Add(Me.chkDate3)
        Me.grRef3.Controls.Add(Me.dtp3)
        Me.grRef3.Controls.Add(Me.ref3)
        Me.grRef3.Controls.Add(Me.chk3)
        Me.grRef3.Controls.Add(Me.lblPerc3)
        Me.grRef3.Controls.Add(Me.lblUser3)
        Me.grRef3.Controls.Add(Me.lblCode3)
        Me.grRef3.Controls.Add(Me.cmbPerc3)
        Me.grRef3.Controls.Add(Me.cmbUser3)
        Me.grRef3.Controls.Add(Me.cmbCode3)
        Me.grRef3.Location = New System.Drawing.Point(3, 190)
        Me.grRef3.Name = "grRef3"
        Me.grRef3.Size = New System.Drawing.Size(267, 184)
        Me.grRef3.TabIndex = 20
        Me.grRef3.TabStop = False
        Me.grRef3.Text = "grRef3"
        '
        'lblDiam3
        '
        Me.lblDiam3.AutoSize = True
        Me.lblDiam3.Location = New System.Drawing.Point(6, 102)
        Me.lblDiam3.Name = "lblDiam3"
        Me.lblDiam3.Size = New System.Drawing.Size(39, 13)
        Me.lblDiam3.TabIndex = 49
        Me.lblDiam3.Text = "Label1"
        '
        'chkDate3
        '
        Me.chkDate3.AutoSize = True
        Me.chkDate3.Location = New System.Drawing.Point(9, 156)
        Me.chkDate3.Name = "chkDate3"
        Me.chkDate3.Size = New System.Drawing.Size(81, 17)
        Me.chkDate3.TabIndex = 48
        Me.chkDate3.Text = "CheckBox1"
        Me.chkDate3.UseVisualStyleBackColor = True
        '
        'dtp3
        '
        Me.dtp3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp3.Location = New System.Drawing.Point(153, 153)
        Me.dtp3.Name = "dtp3"
        Me.dtp3.Size = New System.Drawing.Size(103, 20)
        Me.dtp3.TabIndex = 47
        Me.dtp3.Visible = False
        '
        'ref3
        '
        Me.ref3.AutoSize = True
        Me.ref3.Location = New System.Drawing.Point(96, 127)
        Me.ref3.Name = "ref3"
        Me.ref3.Size = New System.Drawing.Size(81, 17)
        Me.ref3.TabIndex = 26
        Me.ref3.Text = "CheckBox1"
        Me.ref3.UseVisualStyleBackColor = True
        Me.ref3.Visible = False
        '
        'chk3
        '
        Me.chk3.AutoSize = True
        Me.chk3.Location = New System.Drawing.Point(9, 127)
        Me.chk3.Name = "chk3"
        Me.chk3.Size = New System.Drawing.Size(81, 17)
        Me.chk3.TabIndex = 25
        Me.chk3.Text = "CheckBox1"
        Me.chk3.UseVisualStyleBackColor = True
        '
        'lblPerc3
        '
        Me.lblPerc3.AutoSize = True
        Me.lblPerc3.Location = New System.Drawing.Point(6, 76)
        Me.lblPerc3.Name = "lblPerc3"
        Me.lblPerc3.Size = New System.Drawing.Size(39, 13)
        Me.lblPerc3.TabIndex = 24
        Me.lblPerc3.Text = "Label1"
        '
        'lblUser3
        '
        Me.lblUser3.AutoSize = True
        Me.lblUser3.Location = New System.Drawing.Point(6, 49)
        Me.lblUser3.Name = "lblUser3"
        Me.lblUser3.Size = New System.Drawing.Size(39, 13)
        Me.lblUser3.TabIndex = 23
        Me.lblUser3.Text = "Label1"
        '
        'lblCode3
        '
        Me.lblCode3.AutoSize = True
        Me.lblCode3.Location = New System.Drawing.Point(6, 22)
        Me.lblCode3.Name = "lblCode3"
        Me.lblCode3.Size = New System.Drawing.Size(39, 13)
        Me.lblCode3.TabIndex = 22
        Me.lblCode3.Text = "Label1"
        '
        'cmbPerc3
        '
        Me.cmbPerc3.FormattingEnabled = True
        Me.cmbPerc3.Location = New System.Drawing.Point(95, 73)
        Me.cmbPerc3.Name = "cmbPerc3"
        Me.cmbPerc3.Size = New System.Drawing.Size(161, 21)
        Me.cmbPerc3.TabIndex = 12
        '
        'cmbUser3
        '
        Me.cmbUser3.FormattingEnabled = True
        Me.cmbUser3.Location = New System.Drawing.Point(95, 46)
        Me.cmbUser3.Name = "cmbUser3"
        Me.cmbUser3.Size = New System.Drawing.Size(161, 21)
        Me.cmbUser3.TabIndex = 11
        '
        'cmbCode3
        '
        Me.cmbCode3.FormattingEnabled = True
        Me.cmbCode3.Location = New System.Drawing.Point(95, 19)
        Me.cmbCode3.Name = "cmbCode3"
        Me.cmbCode3.Size = New System.Drawing.Size(161, 21)
        Me.cmbCode3.TabIndex = 10
        '
        'grRef4
        '
        Me.grRef4.Controls.Add(Me.cmbDiam4)
        Me.grRef4.Controls.Add(Me.lblDiam4)
        Me.grRef4.Controls.Add(Me.chkDate4)
        Me.grRef4.Controls.Add(Me.dtp4)
        Me.grRef4.Controls.Add(Me.ref4)
        Me.grRef4.Controls.Add(Me.chk4)
        Me.grRef4.Controls.Add(Me.lblPerc4)
        Me.grRef4.Controls.Add(Me.lblUser4)
        Me.grRef4.Controls.Add(Me.lblCode4)
        Me.grRef4.Controls.Add(Me.cmbPerc4)
        Me.grRef4.Controls.Add(Me.cmbUser4)
        Me.grRef4.Controls.Add(Me.cmbCode4)
        Me.grRef4.Location = New System.Drawing.Point(276, 190)
        Me.grRef4.Name = "grRef4"
        Me.grRef4.Size = New System.Drawing.Size(267, 184)
        Me.grRef4.TabIndex = 21
        Me.grRef4.TabStop = False
        Me.grRef4.Text = "grRef4"
        '
        'lblDiam4
        '
        Me.lblDiam4.AutoSize = True
        Me.lblDiam4.Location = New System.Drawing.Point(6, 102)
        Me.lblDiam4.Name = "lblDiam4"
        Me.lblDiam4.Size = New System.Drawing.Size(39, 13)
        Me.lblDiam4.TabIndex = 49
        Me.lblDiam4.Text = "Label1"
        '
        'chkDate4
        '
        Me.chkDate4.AutoSize = True
        Me.chkDate4.Location = New System.Drawing.Point(9, 156)
        Me.chkDate4.Name = "chkDate4"
        Me.chkDate4.Size = New System.Drawing.Size(81, 17)
        Me.chkDate4.TabIndex = 48
        Me.chkDate4.Text = "CheckBox1"
        Me.chkDate4.UseVisualStyleBackColor = True
        '
        'dtp4
        '
        Me.dtp4.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp4.Location = New System.Drawing.Point(153, 153)
        Me.dtp4.Name = "dtp4"
        Me.dtp4.Size = New System.Drawing.Size(103, 20)
        Me.dtp4.TabIndex = 47
        Me.dtp4.Visible = False
        '
        'ref4
        '
        Me.ref4.AutoSize = True
        Me.ref4.Location = New System.Drawing.Point(96, 127)
        Me.ref4.Name = "ref4"
        Me.ref4.Size = New System.Drawing.Size(81, 17)
        Me.ref4.TabIndex = 26
        Me.ref4.Text = "CheckBox1"
        Me.ref4.UseVisualStyleBackColor = True
        Me.ref4.Visible = False
        '
        'chk4
        '
        Me.chk4.AutoSize = True
        Me.chk4.Location = New System.Drawing.Point(9, 127)
        Me.chk4.Name = "chk4"
        Me.chk4.Size = New System.Drawing.Size(81, 17)
        Me.chk4.TabIndex = 25
        Me.chk4.Text = "CheckBox1"
        Me.chk4.UseVisualStyleBackColor = True
        '
        'lblPerc4
        '
        Me.lblPerc4.AutoSize = True
        Me.lblPerc4.Location = New System.Drawing.Point(6, 76)
        Me.lblPerc4.Name = "lblPerc4"
        Me.lblPerc4.Size = New System.Drawing.Size(39, 13)
        Me.lblPerc4.TabIndex = 24
        Me.lblPerc4.Text = "Label1"
        '
        'lblUser4
        '
        Me.lblUser4.AutoSize = True
        Me.lblUser4.Location = New System.Drawing.Point(6, 49)
        Me.lblUser4.Name = "lblUser4"
        Me.lblUser4.Size = New System.Drawing.Size(39, 13)
        Me.lblUser4.TabIndex = 23
        Me.lblUser4.Text = "Label1"
        '
        'lblCode4
        '
        Me.lblCode4.AutoSize = True
        Me.lblCode4.Location = New System.Drawing.Point(6, 22)
        Me.lblCode4.Name = "lblCode4"
        Me.lblCode4.Size = New System.Drawing.Size(39, 13)
        Me.lblCode4.TabIndex = 22
        Me.lblCode4.Text = "Label1"
        '
        'cmbPerc4
        '
        Me.cmbPerc4.FormattingEnabled = True
        Me.cmbPerc4.Location = New System.Drawing.Point(95, 73)
        Me.cmbPerc4.Name = "cmbPerc4"
        Me.cmbPerc4.Size = New System.Drawing.Size(161, 21)
        Me.cmbPerc4.TabIndex = 12
        '
        'cmbUser4
        '
        Me.cmbUser4.FormattingEnabled = True
        Me.cmbUser4.Location = New System.Drawing.Point(95, 46)
        Me.cmbUser4.Name = "cmbUser4"
        Me.cmbUser4.Size = New System.Drawing.Size(161, 21)
        Me.cmbUser4.TabIndex = 11
        '
        'cmbCode4
        '
        Me.cmbCode4.FormattingEnabled = True
        Me.cmbCode4.Location = New System.Drawing.Point(95, 19)
        Me.cmbCode4.Name = "cmbCode4"
        Me.cmbCode4.Size = New System.Drawing.Size(161, 21)
        Me.cmbCode4.TabIndex = 10
        '
        'btApply
        '
        Me.btApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btApply.Location = New System.Drawing.Point(419, 498)
        Me.btApply.Name = "btApply"
        Me.btApply.Size = New System.Drawing.Size(113, 25)
        Me.btApply.TabIndex = 22
        Me.btApply.Text = "btApply"
        Me.btApply.UseVisualStyleBackColor = True
        '
        'btNew
        '
        Me.btNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btNew.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btNew.Location = New System.Drawing.Point(12, 498)
        Me.btNew.Name = "btNew"
        Me.btNew.Size = New System.Drawing.Size(113, 25)
        Me.btNew.TabIndex = 23
        Me.btNew.Text = "btNew"
        Me.btNew.UseVisualStyleBackColor = True
        '
        'chkMaskFields
        '
        Me.chkMaskFields.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkMaskFields.AutoSize = True
        Me.chkMaskFields.Checked = True
        Me.chkMaskFields.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMaskFields.Location = New System.Drawing.Point(12, 390)
        Me.chkMaskFields.Name = "chkMaskFields"
        Me.chkMaskFields.Size = New System.Drawing.Size(81, 17)
        Me.chkMaskFields.TabIndex = 41
        Me.chkMaskFields.Text = "CheckBox1"
        Me.chkMaskFields.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.chkStandardSingle)
        Me.Panel1.Controls.Add(Me.lblStandardSingle)
        Me.Panel1.Controls.Add(Me.chkVelmelinSingle)
        Me.Panel1.Controls.Add(Me.lblVelmelinSingle)
        Me.Panel1.Controls.Add(Me.chkVelmelinMultiple)
        Me.Panel1.Controls.Add(Me.lblVelmelinMultiple)
        Me.Panel1.Location = New System.Drawing.Point(158, 386)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(387, 111)
        Me.Panel1.TabIndex = 45
        '
        'chkStandardSingle
        '
        Me.chkStandardSingle.AutoSize = True
        Me.chkStandardSingle.Checked = True
        Me.chkStandardSingle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStandardSingle.Enabled = False
        Me.chkStandardSingle.Location = New System.Drawing.Point(359, 11)
        Me.chkStandardSingle.Name = "chkStandardSingle"
        Me.chkStandardSingle.Size = New System.Drawing.Size(15, 14)
        Me.chkStandardSingle.TabIndex = 55
        Me.chkStandardSingle.UseVisualStyleBackColor = True
        '
        'lblStandardSingle
        '
        Me.lblStandardSingle.Enabled = False
        Me.lblStandardSingle.Location = New System.Drawing.Point(14, 11)
        Me.lblStandardSingle.Name = "lblStandardSingle"
        Me.lblStandardSingle.Size = New System.Drawing.Size(339, 13)
        Me.lblStandardSingle.TabIndex = 54
        Me.lblStandardSingle.Text = "lblStandardSingle"
        Me.lblStandardSingle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkVelmelinSingle
        '
        Me.chkVelmelinSingle.AutoSize = True
        Me.chkVelmelinSingle.Checked = True
        Me.chkVelmelinSingle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVelmelinSingle.Location = New System.Drawing.Point(359, 35)
        Me.chkVelmelinSingle.Name = "chkVelmelinSingle"
        Me.chkVelmelinSingle.Size = New System.Drawing.Size(15, 14)
        Me.chkVelmelinSingle.TabIndex = 53
        Me.chkVelmelinSingle.UseVisualStyleBackColor = True
        '
        'lblVelmelinSingle
        '
        Me.lblVelmelinSingle.Location = New System.Drawing.Point(100, 35)
        Me.lblVelmelinSingle.Name = "lblVelmelinSingle"
        Me.lblVelmelinSingle.Size = New System.Drawing.Size(253, 35)
        Me.lblVelmelinSingle.TabIndex = 52
        Me.lblVelmelinSingle.Text = "lblVelmelinSingle"
        Me.lblVelmelinSingle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkVelmelinMultiple
        '
        Me.chkVelmelinMultiple.AutoSize = True
        Me.chkVelmelinMultiple.Checked = True
        Me.chkVelmelinMultiple.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVelmelinMultiple.Location = New System.Drawing.Point(359, 70)
        Me.chkVelmelinMultiple.Name = "chkVelmelinMultiple"
        Me.chkVelmelinMultiple.Size = New System.Drawing.Size(15, 14)
        Me.chkVelmelinMultiple.TabIndex = 51
        Me.chkVelmelinMultiple.UseVisualStyleBackColor = True
        '
        'lblVelmelinMultiple
        '
        Me.lblVelmelinMultiple.Location = New System.Drawing.Point(84, 70)
        Me.lblVelmelinMultiple.Name = "lblVelmelinMultiple"
        Me.lblVelmelinMultiple.Size = New System.Drawing.Size(269, 34)
        Me.lblVelmelinMultiple.TabIndex = 50
        Me.lblVelmelinMultiple.Text = "lblVelmelinMultiple"
        Me.lblVelmelinMultiple.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbDiam1
        '
        Me.cmbDiam1.FormattingEnabled = True
        Me.cmbDiam1.Location = New System.Drawing.Point(95, 100)
        Me.cmbDiam1.Name = "cmbDiam1"
        Me.cmbDiam1.Size = New System.Drawing.Size(163, 21)
        Me.cmbDiam1.TabIndex = 46
        '
        'cmbDiam2
        '
        Me.cmbDiam2.FormattingEnabled = True
        Me.cmbDiam2.Location = New System.Drawing.Point(95, 100)
        Me.cmbDiam2.Name = "cmbDiam2"
        Me.cmbDiam2.Size = New System.Drawing.Size(161, 21)
        Me.cmbDiam2.TabIndex = 48
        '
        'cmbDiam3
        '
        Me.cmbDiam3.FormattingEnabled = True
        Me.cmbDiam3.Location = New System.Drawing.Point(95, 100)
        Me.cmbDiam3.Name = "cmbDiam3"
        Me.cmbDiam3.Size = New System.Drawing.Size(161, 21)
        Me.cmbDiam3.TabIndex = 50
        '
        'cmbDiam4
        '
        Me.cmbDiam4.FormattingEnabled = True
        Me.cmbDiam4.Location = New System.Drawing.Point(95, 100)
        Me.cmbDiam4.Name = "cmbDiam4"
        Me.cmbDiam4.Size = New System.Drawing.Size(161, 21)
        Me.cmbDiam4.TabIndex = 50
        '
        'velmelinChangeSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(548, 535)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkMaskFields)
        Me.Controls.Add(Me.btNew)
        Me.Controls.Add(Me.btApply)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.grRef4)
        Me.Controls.Add(Me.grRef3)
        Me.Controls.Add(Me.grRef1)
        Me.Controls.Add(Me.grRef2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "velmelinChangeSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "velmelinChangeSettings"
        Me.grRef2.ResumeLayout(False)
        Me.grRef2.PerformLayout()
        Me.grRef1.ResumeLayout(False)
        Me.grRef1.PerformLayout()
        Me.grRef3.ResumeLayout(False)
        Me.grRef3.PerformLayout()
        Me.grRef4.ResumeLayout(False)
        Me.grRef4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents grRef2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbCode2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPerc2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUser2 As System.Windows.Forms.ComboBox
    Friend WithEvents grRef1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbPerc1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUser1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCode1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblPerc2 As System.Windows.Forms.Label
    Friend WithEvents lblUser2 As System.Windows.Forms.Label
    Friend WithEvents lblCode2 As System.Windows.Forms.Label
    Friend WithEvents lblPerc1 As System.Windows.Forms.Label
    Friend WithEvents lblUser1 As System.Windows.Forms.Label
    Friend WithEvents lblCode1 As System.Windows.Forms.Label
    Friend WithEvents grRef3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPerc3 As System.Windows.Forms.Label
    Friend WithEvents lblUser3 As System.Windows.Forms.Label
    Friend WithEvents lblCode3 As System.Windows.Forms.Label
    Friend WithEvents cmbPerc3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUser3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCode3 As System.Windows.Forms.ComboBox
    Friend WithEvents grRef4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPerc4 As System.Windows.Forms.Label
    Friend WithEvents lblUser4 As System.Windows.Forms.Label
    Friend WithEvents lblCode4 As System.Windows.Forms.Label
    Friend WithEvents cmbPerc4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUser4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCode4 As System.Windows.Forms.ComboBox
    Friend WithEvents chk2 As System.Windows.Forms.CheckBox
    Friend WithEvents chk1 As System.Windows.Forms.CheckBox
    Friend WithEvents chk3 As System.Windows.Forms.CheckBox
    Friend WithEvents chk4 As System.Windows.Forms.CheckBox
    Friend WithEvents btApply As System.Windows.Forms.Button
    Friend WithEvents ref2 As System.Windows.Forms.CheckBox
    Friend WithEvents ref1 As System.Windows.Forms.CheckBox
    Friend WithEvents ref3 As System.Windows.Forms.CheckBox
    Friend WithEvents ref4 As System.Windows.Forms.CheckBox
    Friend WithEvents btNew As System.Windows.Forms.Button
    Friend WithEvents chkMaskFields As System.Windows.Forms.CheckBox
    Friend WithEvents dtp1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkDate2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDate1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDate3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDate4 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkStandardSingle As System.Windows.Forms.CheckBox
    Friend WithEvents lblStandardSingle As System.Windows.Forms.Label
    Friend WithEvents chkVelmelinSingle As System.Windows.Forms.CheckBox
    Friend WithEvents lblVelmelinSingle As System.Windows.Forms.Label
    Friend WithEvents chkVelmelinMultiple As System.Windows.Forms.CheckBox
    Friend WithEvents lblVelmelinMultiple As System.Windows.Forms.Label
    Friend WithEvents lblDiam2 As System.Windows.Forms.Label
    Friend WithEvents lblDiam1 As System.Windows.Forms.Label
    Friend WithEvents lblDiam3 As System.Windows.Forms.Label
    Friend WithEvents lblDiam4 As System.Windows.Forms.Label
    Friend WithEvents cmbDiam2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDiam1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDiam3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDiam4 As System.Windows.Forms.ComboBox
End Class
