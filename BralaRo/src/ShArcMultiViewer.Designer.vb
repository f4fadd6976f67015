<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShArcMultiViewer
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShArcMultiViewer))
        Me.splitContainerGlobal = New System.Windows.Forms.SplitContainer
        Me.splitContainerTop = New System.Windows.Forms.SplitContainer
        Me.axShArc = New AxTNXEDITORLib.AxTNxeditor
        Me.DeviceContext1 = New DeviceContext
        Me.splitContainerBottom = New System.Windows.Forms.SplitContainer
        Me.DeviceContext2 = New DeviceContext
        Me.DeviceContext3 = New DeviceContext
        Me.TimerMultiViewer = New System.Windows.Forms.Timer(Me.components)
        Me.splitContainerGlobal.Panel1.SuspendLayout()
        Me.splitContainerGlobal.Panel2.SuspendLayout()
        Me.splitContainerGlobal.SuspendLayout()
        Me.splitContainerTop.Panel1.SuspendLayout()
        Me.splitContainerTop.Panel2.SuspendLayout()
        Me.splitContainerTop.SuspendLayout()
        CType(Me.axShArc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitContainerBottom.Panel1.SuspendLayout()
        Me.splitContainerBottom.Panel2.SuspendLayout()
        Me.splitContainerBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'splitContainerGlobal
        '
        Me.splitContainerGlobal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainerGlobal.Location = New System.Drawing.Point(0, 0)
        Me.splitContainerGlobal.Name = "splitContainerGlobal"
        Me.splitContainerGlobal.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitContainerGlobal.Panel1
        '
        Me.splitContainerGlobal.Panel1.Controls.Add(Me.splitContainerTop)
        '
        'splitContainerGlobal.Panel2
        '
        Me.splitContainerGlobal.Panel2.Controls.Add(Me.splitContainerBottom)
        Me.splitContainerGlobal.Size = New System.Drawing.Size(510, 398)
        Me.splitContainerGlobal.SplitterDistance = 191
        Me.splitContainerGlobal.TabIndex = 1
        '
        'splitContainerTop
        '
        Me.splitContainerTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainerTop.Location = New System.Drawing.Point(0, 0)
        Me.splitContainerTop.Name = "splitContainerTop"
        '
        'splitContainerTop.Panel1
        '
        Me.splitContainerTop.Panel1.Controls.Add(Me.axShArc)
        Me.splitContainerTop.Panel1.Tag = "0"
        '
        'splitContainerTop.Panel2
        '
        Me.splitContainerTop.Panel2.Controls.Add(Me.DeviceContext1)
        Me.splitContainerTop.Panel2.Tag = "1"
        Me.splitContainerTop.Size = New System.Drawing.Size(510, 191)
        Me.splitContainerTop.SplitterDistance = 256
        Me.splitContainerTop.TabIndex = 0
        '
        'axShArc
        '
        Me.axShArc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.axShArc.Enabled = True
        Me.axShArc.Location = New System.Drawing.Point(0, 0)
        Me.axShArc.Name = "axShArc"
        Me.axShArc.OcxState = resources.GetObject("axShArc.OcxState")
        Me.axShArc.Size = New System.Drawing.Size(256, 191)
        Me.axShArc.TabIndex = 0
        '
        'DeviceContext1
        '
        Me.DeviceContext1.BackColor = System.Drawing.Color.White
        Me.DeviceContext1.CurrentState = DeviceContextStates.IntegratedZoom
        Me.DeviceContext1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DeviceContext1.IsLinked = True
        Me.DeviceContext1.IsLocked = False
        Me.DeviceContext1.Location = New System.Drawing.Point(0, 0)
        Me.DeviceContext1.Name = "DeviceContext1"
        Me.DeviceContext1.ShowToolbar = True
        Me.DeviceContext1.Size = New System.Drawing.Size(250, 191)
        Me.DeviceContext1.TabIndex = 0
        '
        'splitContainerBottom
        '
        Me.splitContainerBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainerBottom.Location = New System.Drawing.Point(0, 0)
        Me.splitContainerBottom.Name = "splitContainerBottom"
        '
        'splitContainerBottom.Panel1
        '
        Me.splitContainerBottom.Panel1.Controls.Add(Me.DeviceContext2)
        Me.splitContainerBottom.Panel1.Tag = "2"
        '
        'splitContainerBottom.Panel2
        '
        Me.splitContainerBottom.Panel2.Controls.Add(Me.DeviceContext3)
        Me.splitContainerBottom.Panel2.Tag = "3"
        Me.splitContainerBottom.Size = New System.Drawing.Size(510, 203)
        Me.splitContainerBottom.SplitterDistance = 256
        Me.splitContainerBottom.TabIndex = 0
        '
        'DeviceContext2
        '
        Me.DeviceContext2.BackColor = System.Drawing.Color.White
        Me.DeviceContext2.CurrentState = DeviceContextStates.IntegratedZoom
        Me.DeviceContext2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DeviceContext2.IsLinked = True
        Me.DeviceContext2.IsLocked = False
        Me.DeviceContext2.Location = New System.Drawing.Point(0, 0)
        Me.DeviceContext2.Name = "DeviceContext2"
        Me.DeviceContext2.ShowToolbar = True
        Me.DeviceContext2.Size = New System.Drawing.Size(256, 203)
        Me.DeviceContext2.TabIndex = 0
        '
        'DeviceContext3
        '
        Me.DeviceContext3.BackColor = System.Drawing.Color.White
        Me.DeviceContext3.CurrentState = DeviceContextStates.IntegratedZoom
        Me.DeviceContext3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DeviceContext3.IsLinked = True
        Me.DeviceContext3.IsLocked = False
        Me.DeviceContext3.Location = New System.Drawing.Point(0, 0)
        Me.DeviceContext3.Name = "DeviceContext3"
        Me.DeviceContext3.ShowToolbar = True
        Me.DeviceContext3.Size = New System.Drawing.Size(250, 203)
        Me.DeviceContext3.TabIndex = 0
        '
        'TimerMultiViewer
        '
        Me.TimerMultiViewer.Interval = 10
        '
        'ShArcMultiViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.splitContainerGlobal)
        Me.Name = "ShArcMultiViewer"
        Me.Size = New System.Drawing.Size(510, 398)
        Me.splitContainerGlobal.Panel1.ResumeLayout(False)
        Me.splitContainerGlobal.Panel2.ResumeLayout(False)
        Me.splitContainerGlobal.ResumeLayout(False)
        Me.splitContainerTop.Panel1.ResumeLayout(False)
        Me.splitContainerTop.Panel2.ResumeLayout(False)
        Me.splitContainerTop.ResumeLayout(False)
        CType(Me.axShArc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContainerBottom.Panel1.ResumeLayout(False)
        Me.splitContainerBottom.Panel2.ResumeLayout(False)
        Me.splitContainerBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents splitContainerGlobal As System.Windows.Forms.SplitContainer
    Friend WithEvents splitContainerTop As System.Windows.Forms.SplitContainer
    Friend WithEvents axShArc As AxTNXEDITORLib.AxTNxeditor
    Friend WithEvents DeviceContext1 As DeviceContext
    Friend WithEvents splitContainerBottom As System.Windows.Forms.SplitContainer
    Friend WithEvents DeviceContext2 As DeviceContext
    Friend WithEvents DeviceContext3 As DeviceContext
    Friend WithEvents TimerMultiViewer As System.Windows.Forms.Timer
End Class
