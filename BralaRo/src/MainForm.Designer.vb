<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MainStatusStrip = New System.Windows.Forms.StatusStrip
        Me.LastTools = New System.Windows.Forms.ToolStripDropDownButton
        Me.StatusMessage = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.CURfirst = New System.Windows.Forms.ToolStripStatusLabel
        Me.CURprevious = New System.Windows.Forms.ToolStripStatusLabel
        Me.CURprogress = New System.Windows.Forms.ToolStripProgressBar
        Me.CURnext = New System.Windows.Forms.ToolStripStatusLabel
        Me.CURlast = New System.Windows.Forms.ToolStripStatusLabel
        Me.CURdelitem = New System.Windows.Forms.ToolStripStatusLabel
        Me.RUBBERreduce = New System.Windows.Forms.ToolStripStatusLabel
        Me.RUBBERenlarge = New System.Windows.Forms.ToolStripStatusLabel
        Me.CoordinateShow = New System.Windows.Forms.ToolStripStatusLabel
        Me.ScaleShow = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripUserDefined = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.TableActionsTree = New System.Windows.Forms.TableLayoutPanel
        Me.ActionList15 = New System.Windows.Forms.ListView
        Me.ImageListMain = New System.Windows.Forms.ImageList(Me.components)
        Me.ActionTitle15 = New System.Windows.Forms.Label
        Me.ActionList14 = New System.Windows.Forms.ListView
        Me.ActionTitle14 = New System.Windows.Forms.Label
        Me.ActionList13 = New System.Windows.Forms.ListView
        Me.ActionTitle13 = New System.Windows.Forms.Label
        Me.ActionList12 = New System.Windows.Forms.ListView
        Me.ActionTitle12 = New System.Windows.Forms.Label
        Me.ActionList11 = New System.Windows.Forms.ListView
        Me.ActionTitle11 = New System.Windows.Forms.Label
        Me.ActionList10 = New System.Windows.Forms.ListView
        Me.ActionTitle10 = New System.Windows.Forms.Label
        Me.ActionList9 = New System.Windows.Forms.ListView
        Me.ActionTitle9 = New System.Windows.Forms.Label
        Me.ActionList8 = New System.Windows.Forms.ListView
        Me.ActionTitle8 = New System.Windows.Forms.Label
        Me.ActionList7 = New System.Windows.Forms.ListView
        Me.ActionTitle7 = New System.Windows.Forms.Label
        Me.ActionList6 = New System.Windows.Forms.ListView
        Me.ActionTitle6 = New System.Windows.Forms.Label
        Me.ActionList5 = New System.Windows.Forms.ListView
        Me.ActionTitle5 = New System.Windows.Forms.Label
        Me.ActionList4 = New System.Windows.Forms.ListView
        Me.ActionTitle4 = New System.Windows.Forms.Label
        Me.ActionList3 = New System.Windows.Forms.ListView
        Me.ActionTitle3 = New System.Windows.Forms.Label
        Me.ActionList2 = New System.Windows.Forms.ListView
        Me.ActionTitle2 = New System.Windows.Forms.Label
        Me.ActionList1 = New System.Windows.Forms.ListView
        Me.ActionTitle1 = New System.Windows.Forms.Label
        Me.WebBrowserInfo = New System.Windows.Forms.WebBrowser
        Me.ActionTitle0 = New System.Windows.Forms.Label
        Me.ToolStripActionMenu = New System.Windows.Forms.ToolStrip
        Me.ActionMenuGroup = New System.Windows.Forms.ToolStripButton
        Me.ActionMenuList = New System.Windows.Forms.ToolStripButton
        Me.ActionMenuIcon = New System.Windows.Forms.ToolStripButton
        Me.ActionMenuHelp = New System.Windows.Forms.ToolStripButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.comboThemes = New System.Windows.Forms.ComboBox
        Me.ToolStripActions = New System.Windows.Forms.ToolStrip
        Me.AxVelmelin3base1 = New AxObteRia.AxVelmelin3base
        Me.WebBrowserActions = New System.Windows.Forms.WebBrowser
        Me.ToolStripHelp = New System.Windows.Forms.ToolStrip
        Me.OpenHelp = New System.Windows.Forms.ToolStripButton
        Me.OpenNoteUser = New System.Windows.Forms.ToolStripButton
        Me.OpenNoteQUARIVAN = New System.Windows.Forms.ToolStripButton
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.ShArcMultiViewerMain = New ShArcMultiViewer
        Me.MenuStripMain = New System.Windows.Forms.MenuStrip
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MainStatusStrip.SuspendLayout()
        Me.ToolStripUserDefined.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TableActionsTree.SuspendLayout()
        Me.ToolStripActionMenu.SuspendLayout()
        CType(Me.AxVelmelin3base1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripHelp.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainStatusStrip
        '
        Me.MainStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LastTools, Me.StatusMessage, Me.ToolStripStatusLabel1, Me.CURfirst, Me.CURprevious, Me.CURprogress, Me.CURnext, Me.CURlast, Me.CURdelitem, Me.RUBBERreduce, Me.RUBBERenlarge, Me.CoordinateShow, Me.ScaleShow})
        Me.MainStatusStrip.Location = New System.Drawing.Point(0, 532)
        Me.MainStatusStrip.Name = "MainStatusStrip"
        Me.MainStatusStrip.Size = New System.Drawing.Size(617, 22)
        Me.MainStatusStrip.TabIndex = 6
        Me.MainStatusStrip.Text = "MainStatusStrip"
        '
        'LastTools
        '
        Me.LastTools.AutoToolTip = False
        Me.LastTools.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LastTools.Image = Global.BralaRo.My.Resources.Resources.PreviousTools
        Me.LastTools.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LastTools.Name = "LastTools"
        Me.LastTools.Size = New System.Drawing.Size(29, 20)
        Me.LastTools.Text = "Last tools"
        '
        'StatusMessage
        '
        Me.StatusMessage.IsLink = True
        Me.StatusMessage.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.StatusMessage.Name = "StatusMessage"
        Me.StatusMessage.Size = New System.Drawing.Size(38, 17)
        Me.StatusMessage.Text = "Ready"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(455, 17)
        Me.ToolStripStatusLabel1.Spring = True
        '
        'CURfirst
        '
        Me.CURfirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CURfirst.Image = Global.BralaRo.My.Resources.Resources.MoveFirst
        Me.CURfirst.Name = "CURfirst"
        Me.CURfirst.Size = New System.Drawing.Size(16, 17)
        Me.CURfirst.Text = "ToolStripStatusLabel1"
        Me.CURfirst.Visible = False
        '
        'CURprevious
        '
        Me.CURprevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CURprevious.Image = Global.BralaRo.My.Resources.Resources.MovePrevious
        Me.CURprevious.Name = "CURprevious"
        Me.CURprevious.Size = New System.Drawing.Size(16, 17)
        Me.CURprevious.Text = "ToolStripStatusLabel1"
        Me.CURprevious.Visible = False
        '
        'CURprogress
        '
        Me.CURprogress.AutoSize = False
        Me.CURprogress.Name = "CURprogress"
        Me.CURprogress.Size = New System.Drawing.Size(100, 16)
        Me.CURprogress.Step = 1
        Me.CURprogress.Value = 55
        Me.CURprogress.Visible = False
        '
        'CURnext
        '
        Me.CURnext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CURnext.Image = Global.BralaRo.My.Resources.Resources.MoveNext
        Me.CURnext.Name = "CURnext"
        Me.CURnext.Size = New System.Drawing.Size(16, 17)
        Me.CURnext.Text = "ToolStripStatusLabel2"
        Me.CURnext.Visible = False
        '
        'CURlast
        '
        Me.CURlast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CURlast.Image = Global.BralaRo.My.Resources.Resources.MoveLast
        Me.CURlast.Name = "CURlast"
        Me.CURlast.Size = New System.Drawing.Size(16, 17)
        Me.CURlast.Text = "ToolStripStatusLabel3"
        Me.CURlast.Visible = False
        '
        'CURdelitem
        '
        Me.CURdelitem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CURdelitem.Image = Global.BralaRo.My.Resources.Resources.DelItem
        Me.CURdelitem.Name = "CURdelitem"
        Me.CURdelitem.Size = New System.Drawing.Size(16, 17)
        Me.CURdelitem.Text = "ToolStripStatusLabel4"
        Me.CURdelitem.Visible = False
        '
        'RUBBERreduce
        '
        Me.RUBBERreduce.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RUBBERreduce.Image = Global.BralaRo.My.Resources.Resources.RubberReduce
        Me.RUBBERreduce.Name = "RUBBERreduce"
        Me.RUBBERreduce.Size = New System.Drawing.Size(16, 17)
        Me.RUBBERreduce.Visible = False
        '
        'RUBBERenlarge
        '
        Me.RUBBERenlarge.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RUBBERenlarge.Image = Global.BralaRo.My.Resources.Resources.RubberEnlarge
        Me.RUBBERenlarge.Name = "RUBBERenlarge"
        Me.RUBBERenlarge.Size = New System.Drawing.Size(16, 17)
        Me.RUBBERenlarge.Visible = False
        '
        'CoordinateShow
        '
        Me.CoordinateShow.Name = "CoordinateShow"
        Me.CoordinateShow.Size = New System.Drawing.Size(23, 17)
        Me.CoordinateShow.Text = "0,0"
        Me.CoordinateShow.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ScaleShow
        '
        Me.ScaleShow.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.ScaleShow.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ScaleShow.Name = "ScaleShow"
        Me.ScaleShow.Size = New System.Drawing.Size(57, 17)
        Me.ScaleShow.Text = "1:100000"
        '
        'ToolStripUserDefined
        '
        Me.ToolStripUserDefined.AllowItemReorder = True
        Me.ToolStripUserDefined.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStripUserDefined.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripUserDefined.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1})
        Me.ToolStripUserDefined.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripUserDefined.Location = New System.Drawing.Point(0, 531)
        Me.ToolStripUserDefined.Name = "ToolStripUserDefined"
        Me.ToolStripUserDefined.Size = New System.Drawing.Size(617, 23)
        Me.ToolStripUserDefined.TabIndex = 7
        Me.ToolStripUserDefined.Text = "ToolStrip1"
        Me.ToolStripUserDefined.Visible = False
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 49)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer1.Size = New System.Drawing.Size(617, 483)
        Me.SplitContainer1.SplitterDistance = 150
        Me.SplitContainer1.TabIndex = 8
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TableActionsTree)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ToolStripActionMenu)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.comboThemes)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ToolStripActions)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.AxVelmelin3base1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.WebBrowserActions)
        Me.SplitContainer2.Panel2.Controls.Add(Me.ToolStripHelp)
        Me.SplitContainer2.Size = New System.Drawing.Size(148, 481)
        Me.SplitContainer2.SplitterDistance = 268
        Me.SplitContainer2.TabIndex = 3
        '
        'TableActionsTree
        '
        Me.TableActionsTree.AutoScroll = True
        Me.TableActionsTree.ColumnCount = 1
        Me.TableActionsTree.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableActionsTree.Controls.Add(Me.ActionList15, 0, 31)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle15, 0, 30)
        Me.TableActionsTree.Controls.Add(Me.ActionList14, 0, 29)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle14, 0, 28)
        Me.TableActionsTree.Controls.Add(Me.ActionList13, 0, 27)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle13, 0, 26)
        Me.TableActionsTree.Controls.Add(Me.ActionList12, 0, 25)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle12, 0, 24)
        Me.TableActionsTree.Controls.Add(Me.ActionList11, 0, 23)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle11, 0, 22)
        Me.TableActionsTree.Controls.Add(Me.ActionList10, 0, 21)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle10, 0, 20)
        Me.TableActionsTree.Controls.Add(Me.ActionList9, 0, 19)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle9, 0, 18)
        Me.TableActionsTree.Controls.Add(Me.ActionList8, 0, 17)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle8, 0, 16)
        Me.TableActionsTree.Controls.Add(Me.ActionList7, 0, 15)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle7, 0, 14)
        Me.TableActionsTree.Controls.Add(Me.ActionList6, 0, 13)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle6, 0, 12)
        Me.TableActionsTree.Controls.Add(Me.ActionList5, 0, 11)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle5, 0, 10)
        Me.TableActionsTree.Controls.Add(Me.ActionList4, 0, 9)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle4, 0, 8)
        Me.TableActionsTree.Controls.Add(Me.ActionList3, 0, 7)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle3, 0, 6)
        Me.TableActionsTree.Controls.Add(Me.ActionList2, 0, 5)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle2, 0, 4)
        Me.TableActionsTree.Controls.Add(Me.ActionList1, 0, 3)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle1, 0, 2)
        Me.TableActionsTree.Controls.Add(Me.WebBrowserInfo, 0, 1)
        Me.TableActionsTree.Controls.Add(Me.ActionTitle0, 0, 0)
        Me.TableActionsTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableActionsTree.Location = New System.Drawing.Point(0, 25)
        Me.TableActionsTree.Name = "TableActionsTree"
        Me.TableActionsTree.RowCount = 32
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.248477!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.248477!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.248477!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.250352!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.250352!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.250352!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.250352!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.250352!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.250352!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.250352!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.250352!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.250352!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.250352!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.250352!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.250352!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableActionsTree.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.250352!))
        Me.TableActionsTree.Size = New System.Drawing.Size(148, 222)
        Me.TableActionsTree.TabIndex = 6
        '
        'ActionList15
        '
        Me.ActionList15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList15.LargeImageList = Me.ImageListMain
        Me.ActionList15.Location = New System.Drawing.Point(3, 323)
        Me.ActionList15.Name = "ActionList15"
        Me.ActionList15.ShowGroups = False
        Me.ActionList15.Size = New System.Drawing.Size(142, 1)
        Me.ActionList15.SmallImageList = Me.ImageListMain
        Me.ActionList15.TabIndex = 31
        Me.ActionList15.UseCompatibleStateImageBehavior = False
        Me.ActionList15.View = System.Windows.Forms.View.SmallIcon
        '
        'ImageListMain
        '
        Me.ImageListMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageListMain.ImageSize = New System.Drawing.Size(24, 24)
        Me.ImageListMain.TransparentColor = System.Drawing.Color.Silver
        '
        'ActionTitle15
        '
        Me.ActionTitle15.AutoSize = True
        Me.ActionTitle15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle15.Location = New System.Drawing.Point(3, 300)
        Me.ActionTitle15.Name = "ActionTitle15"
        Me.ActionTitle15.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle15.TabIndex = 30
        Me.ActionTitle15.Text = "ActionTitle"
        Me.ActionTitle15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionList14
        '
        Me.ActionList14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList14.LargeImageList = Me.ImageListMain
        Me.ActionList14.Location = New System.Drawing.Point(3, 303)
        Me.ActionList14.Name = "ActionList14"
        Me.ActionList14.ShowGroups = False
        Me.ActionList14.Size = New System.Drawing.Size(142, 1)
        Me.ActionList14.SmallImageList = Me.ImageListMain
        Me.ActionList14.TabIndex = 29
        Me.ActionList14.UseCompatibleStateImageBehavior = False
        Me.ActionList14.View = System.Windows.Forms.View.SmallIcon
        '
        'ActionTitle14
        '
        Me.ActionTitle14.AutoSize = True
        Me.ActionTitle14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle14.Location = New System.Drawing.Point(3, 280)
        Me.ActionTitle14.Name = "ActionTitle14"
        Me.ActionTitle14.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle14.TabIndex = 28
        Me.ActionTitle14.Text = "ActionTitle"
        Me.ActionTitle14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionList13
        '
        Me.ActionList13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList13.LargeImageList = Me.ImageListMain
        Me.ActionList13.Location = New System.Drawing.Point(3, 283)
        Me.ActionList13.Name = "ActionList13"
        Me.ActionList13.ShowGroups = False
        Me.ActionList13.Size = New System.Drawing.Size(142, 1)
        Me.ActionList13.SmallImageList = Me.ImageListMain
        Me.ActionList13.TabIndex = 27
        Me.ActionList13.UseCompatibleStateImageBehavior = False
        Me.ActionList13.View = System.Windows.Forms.View.SmallIcon
        '
        'ActionTitle13
        '
        Me.ActionTitle13.AutoSize = True
        Me.ActionTitle13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle13.Location = New System.Drawing.Point(3, 260)
        Me.ActionTitle13.Name = "ActionTitle13"
        Me.ActionTitle13.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle13.TabIndex = 26
        Me.ActionTitle13.Text = "ActionTitle"
        Me.ActionTitle13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionList12
        '
        Me.ActionList12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList12.LargeImageList = Me.ImageListMain
        Me.ActionList12.Location = New System.Drawing.Point(3, 263)
        Me.ActionList12.Name = "ActionList12"
        Me.ActionList12.ShowGroups = False
        Me.ActionList12.Size = New System.Drawing.Size(142, 1)
        Me.ActionList12.SmallImageList = Me.ImageListMain
        Me.ActionList12.TabIndex = 25
        Me.ActionList12.UseCompatibleStateImageBehavior = False
        Me.ActionList12.View = System.Windows.Forms.View.SmallIcon
        '
        'ActionTitle12
        '
        Me.ActionTitle12.AutoSize = True
        Me.ActionTitle12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle12.Location = New System.Drawing.Point(3, 240)
        Me.ActionTitle12.Name = "ActionTitle12"
        Me.ActionTitle12.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle12.TabIndex = 24
        Me.ActionTitle12.Text = "ActionTitle"
        Me.ActionTitle12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionList11
        '
        Me.ActionList11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList11.LargeImageList = Me.ImageListMain
        Me.ActionList11.Location = New System.Drawing.Point(3, 243)
        Me.ActionList11.Name = "ActionList11"
        Me.ActionList11.ShowGroups = False
        Me.ActionList11.Size = New System.Drawing.Size(142, 1)
        Me.ActionList11.SmallImageList = Me.ImageListMain
        Me.ActionList11.TabIndex = 23
        Me.ActionList11.UseCompatibleStateImageBehavior = False
        Me.ActionList11.View = System.Windows.Forms.View.SmallIcon
        '
        'ActionTitle11
        '
        Me.ActionTitle11.AutoSize = True
        Me.ActionTitle11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle11.Location = New System.Drawing.Point(3, 220)
        Me.ActionTitle11.Name = "ActionTitle11"
        Me.ActionTitle11.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle11.TabIndex = 22
        Me.ActionTitle11.Text = "ActionTitle"
        Me.ActionTitle11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionList10
        '
        Me.ActionList10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList10.LargeImageList = Me.ImageListMain
        Me.ActionList10.Location = New System.Drawing.Point(3, 223)
        Me.ActionList10.Name = "ActionList10"
        Me.ActionList10.ShowGroups = False
        Me.ActionList10.Size = New System.Drawing.Size(142, 1)
        Me.ActionList10.SmallImageList = Me.ImageListMain
        Me.ActionList10.TabIndex = 21
        Me.ActionList10.UseCompatibleStateImageBehavior = False
        Me.ActionList10.View = System.Windows.Forms.View.SmallIcon
        '
        'ActionTitle10
        '
        Me.ActionTitle10.AutoSize = True
        Me.ActionTitle10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle10.Location = New System.Drawing.Point(3, 200)
        Me.ActionTitle10.Name = "ActionTitle10"
        Me.ActionTitle10.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle10.TabIndex = 20
        Me.ActionTitle10.Text = "ActionTitle"
        Me.ActionTitle10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionList9
        '
        Me.ActionList9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList9.LargeImageList = Me.ImageListMain
        Me.ActionList9.Location = New System.Drawing.Point(3, 203)
        Me.ActionList9.Name = "ActionList9"
        Me.ActionList9.ShowGroups = False
        Me.ActionList9.Size = New System.Drawing.Size(142, 1)
        Me.ActionList9.SmallImageList = Me.ImageListMain
        Me.ActionList9.TabIndex = 19
        Me.ActionList9.UseCompatibleStateImageBehavior = False
        Me.ActionList9.View = System.Windows.Forms.View.SmallIcon
        '
        'ActionTitle9
        '
        Me.ActionTitle9.AutoSize = True
        Me.ActionTitle9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle9.Location = New System.Drawing.Point(3, 180)
        Me.ActionTitle9.Name = "ActionTitle9"
        Me.ActionTitle9.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle9.TabIndex = 18
        Me.ActionTitle9.Text = "ActionTitle"
        Me.ActionTitle9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionList8
        '
        Me.ActionList8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList8.LargeImageList = Me.ImageListMain
        Me.ActionList8.Location = New System.Drawing.Point(3, 183)
        Me.ActionList8.Name = "ActionList8"
        Me.ActionList8.ShowGroups = False
        Me.ActionList8.Size = New System.Drawing.Size(142, 1)
        Me.ActionList8.SmallImageList = Me.ImageListMain
        Me.ActionList8.TabIndex = 17
        Me.ActionList8.UseCompatibleStateImageBehavior = False
        Me.ActionList8.View = System.Windows.Forms.View.SmallIcon
        '
        'ActionTitle8
        '
        Me.ActionTitle8.AutoSize = True
        Me.ActionTitle8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle8.Location = New System.Drawing.Point(3, 160)
        Me.ActionTitle8.Name = "ActionTitle8"
        Me.ActionTitle8.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle8.TabIndex = 16
        Me.ActionTitle8.Text = "ActionTitle"
        Me.ActionTitle8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionList7
        '
        Me.ActionList7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList7.LargeImageList = Me.ImageListMain
        Me.ActionList7.Location = New System.Drawing.Point(3, 163)
        Me.ActionList7.Name = "ActionList7"
        Me.ActionList7.ShowGroups = False
        Me.ActionList7.Size = New System.Drawing.Size(142, 1)
        Me.ActionList7.SmallImageList = Me.ImageListMain
        Me.ActionList7.TabIndex = 15
        Me.ActionList7.UseCompatibleStateImageBehavior = False
        Me.ActionList7.View = System.Windows.Forms.View.SmallIcon
        '
        'ActionTitle7
        '
        Me.ActionTitle7.AutoSize = True
        Me.ActionTitle7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle7.Location = New System.Drawing.Point(3, 140)
        Me.ActionTitle7.Name = "ActionTitle7"
        Me.ActionTitle7.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle7.TabIndex = 14
        Me.ActionTitle7.Text = "ActionTitle"
        Me.ActionTitle7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionList6
        '
        Me.ActionList6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList6.LargeImageList = Me.ImageListMain
        Me.ActionList6.Location = New System.Drawing.Point(3, 143)
        Me.ActionList6.Name = "ActionList6"
        Me.ActionList6.ShowGroups = False
        Me.ActionList6.Size = New System.Drawing.Size(142, 1)
        Me.ActionList6.SmallImageList = Me.ImageListMain
        Me.ActionList6.TabIndex = 13
        Me.ActionList6.UseCompatibleStateImageBehavior = False
        Me.ActionList6.View = System.Windows.Forms.View.SmallIcon
        '
        'ActionTitle6
        '
        Me.ActionTitle6.AutoSize = True
        Me.ActionTitle6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle6.Location = New System.Drawing.Point(3, 120)
        Me.ActionTitle6.Name = "ActionTitle6"
        Me.ActionTitle6.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle6.TabIndex = 12
        Me.ActionTitle6.Text = "ActionTitle"
        Me.ActionTitle6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionList5
        '
        Me.ActionList5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList5.LargeImageList = Me.ImageListMain
        Me.ActionList5.Location = New System.Drawing.Point(3, 123)
        Me.ActionList5.Name = "ActionList5"
        Me.ActionList5.ShowGroups = False
        Me.ActionList5.Size = New System.Drawing.Size(142, 1)
        Me.ActionList5.SmallImageList = Me.ImageListMain
        Me.ActionList5.TabIndex = 11
        Me.ActionList5.UseCompatibleStateImageBehavior = False
        Me.ActionList5.View = System.Windows.Forms.View.SmallIcon
        '
        'ActionTitle5
        '
        Me.ActionTitle5.AutoSize = True
        Me.ActionTitle5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle5.Location = New System.Drawing.Point(3, 100)
        Me.ActionTitle5.Name = "ActionTitle5"
        Me.ActionTitle5.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle5.TabIndex = 10
        Me.ActionTitle5.Text = "ActionTitle"
        Me.ActionTitle5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionList4
        '
        Me.ActionList4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList4.LargeImageList = Me.ImageListMain
        Me.ActionList4.Location = New System.Drawing.Point(3, 103)
        Me.ActionList4.Name = "ActionList4"
        Me.ActionList4.ShowGroups = False
        Me.ActionList4.Size = New System.Drawing.Size(142, 1)
        Me.ActionList4.SmallImageList = Me.ImageListMain
        Me.ActionList4.TabIndex = 9
        Me.ActionList4.UseCompatibleStateImageBehavior = False
        Me.ActionList4.View = System.Windows.Forms.View.SmallIcon
        '
        'ActionTitle4
        '
        Me.ActionTitle4.AutoSize = True
        Me.ActionTitle4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle4.Location = New System.Drawing.Point(3, 80)
        Me.ActionTitle4.Name = "ActionTitle4"
        Me.ActionTitle4.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle4.TabIndex = 8
        Me.ActionTitle4.Text = "ActionTitle"
        Me.ActionTitle4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionList3
        '
        Me.ActionList3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList3.LargeImageList = Me.ImageListMain
        Me.ActionList3.Location = New System.Drawing.Point(3, 83)
        Me.ActionList3.Name = "ActionList3"
        Me.ActionList3.ShowGroups = False
        Me.ActionList3.Size = New System.Drawing.Size(142, 1)
        Me.ActionList3.SmallImageList = Me.ImageListMain
        Me.ActionList3.TabIndex = 7
        Me.ActionList3.UseCompatibleStateImageBehavior = False
        Me.ActionList3.View = System.Windows.Forms.View.SmallIcon
        '
        'ActionTitle3
        '
        Me.ActionTitle3.AutoSize = True
        Me.ActionTitle3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle3.Location = New System.Drawing.Point(3, 60)
        Me.ActionTitle3.Name = "ActionTitle3"
        Me.ActionTitle3.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle3.TabIndex = 6
        Me.ActionTitle3.Text = "ActionTitle"
        Me.ActionTitle3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionList2
        '
        Me.ActionList2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList2.LargeImageList = Me.ImageListMain
        Me.ActionList2.Location = New System.Drawing.Point(3, 63)
        Me.ActionList2.Name = "ActionList2"
        Me.ActionList2.ShowGroups = False
        Me.ActionList2.Size = New System.Drawing.Size(142, 1)
        Me.ActionList2.SmallImageList = Me.ImageListMain
        Me.ActionList2.TabIndex = 5
        Me.ActionList2.UseCompatibleStateImageBehavior = False
        Me.ActionList2.View = System.Windows.Forms.View.SmallIcon
        '
        'ActionTitle2
        '
        Me.ActionTitle2.AutoSize = True
        Me.ActionTitle2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle2.Location = New System.Drawing.Point(3, 40)
        Me.ActionTitle2.Name = "ActionTitle2"
        Me.ActionTitle2.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle2.TabIndex = 4
        Me.ActionTitle2.Text = "ActionTitle"
        Me.ActionTitle2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionList1
        '
        Me.ActionList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionList1.Location = New System.Drawing.Point(3, 43)
        Me.ActionList1.Name = "ActionList1"
        Me.ActionList1.ShowGroups = False
        Me.ActionList1.Size = New System.Drawing.Size(142, 1)
        Me.ActionList1.SmallImageList = Me.ImageListMain
        Me.ActionList1.TabIndex = 2
        Me.ActionList1.UseCompatibleStateImageBehavior = False
        Me.ActionList1.View = System.Windows.Forms.View.SmallIcon
        '
        'ActionTitle1
        '
        Me.ActionTitle1.AutoSize = True
        Me.ActionTitle1.BackColor = System.Drawing.SystemColors.Control
        Me.ActionTitle1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle1.Location = New System.Drawing.Point(3, 20)
        Me.ActionTitle1.Name = "ActionTitle1"
        Me.ActionTitle1.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle1.TabIndex = 2
        Me.ActionTitle1.Text = "ActionTitle"
        Me.ActionTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WebBrowserInfo
        '
        Me.WebBrowserInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowserInfo.Location = New System.Drawing.Point(3, 23)
        Me.WebBrowserInfo.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowserInfo.Name = "WebBrowserInfo"
        Me.WebBrowserInfo.Size = New System.Drawing.Size(142, 20)
        Me.WebBrowserInfo.TabIndex = 11
        '
        'ActionTitle0
        '
        Me.ActionTitle0.AutoSize = True
        Me.ActionTitle0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionTitle0.Location = New System.Drawing.Point(3, 0)
        Me.ActionTitle0.Name = "ActionTitle0"
        Me.ActionTitle0.Size = New System.Drawing.Size(142, 20)
        Me.ActionTitle0.TabIndex = 2
        Me.ActionTitle0.Text = "ActionTitle0"
        Me.ActionTitle0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripActionMenu
        '
        Me.ToolStripActionMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripActionMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActionMenuGroup, Me.ActionMenuList, Me.ActionMenuIcon, Me.ActionMenuHelp})
        Me.ToolStripActionMenu.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripActionMenu.Name = "ToolStripActionMenu"
        Me.ToolStripActionMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStripActionMenu.Size = New System.Drawing.Size(148, 25)
        Me.ToolStripActionMenu.TabIndex = 7
        Me.ToolStripActionMenu.Text = "ActionMenu"
        '
        'ActionMenuGroup
        '
        Me.ActionMenuGroup.Checked = True
        Me.ActionMenuGroup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ActionMenuGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ActionMenuGroup.Image = Global.BralaRo.My.Resources.Resources.ActionGroup
        Me.ActionMenuGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ActionMenuGroup.Name = "ActionMenuGroup"
        Me.ActionMenuGroup.Size = New System.Drawing.Size(23, 22)
        Me.ActionMenuGroup.Text = "ToolStripButton2"
        '
        'ActionMenuList
        '
        Me.ActionMenuList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ActionMenuList.Image = Global.BralaRo.My.Resources.Resources.ActionList
        Me.ActionMenuList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ActionMenuList.Name = "ActionMenuList"
        Me.ActionMenuList.Size = New System.Drawing.Size(23, 22)
        Me.ActionMenuList.Text = "ToolStripButton2"
        '
        'ActionMenuIcon
        '
        Me.ActionMenuIcon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ActionMenuIcon.Image = Global.BralaRo.My.Resources.Resources.ActionIcon
        Me.ActionMenuIcon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ActionMenuIcon.Name = "ActionMenuIcon"
        Me.ActionMenuIcon.Size = New System.Drawing.Size(23, 22)
        Me.ActionMenuIcon.Text = "ToolStripButton2"
        '
        'ActionMenuHelp
        '
        Me.ActionMenuHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ActionMenuHelp.Checked = True
        Me.ActionMenuHelp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ActionMenuHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ActionMenuHelp.Image = Global.BralaRo.My.Resources.Resources.ActionHelp
        Me.ActionMenuHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ActionMenuHelp.Name = "ActionMenuHelp"
        Me.ActionMenuHelp.Size = New System.Drawing.Size(23, 22)
        Me.ActionMenuHelp.Text = "Help"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(89, 113)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(92, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'comboThemes
        '
        Me.comboThemes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.comboThemes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboThemes.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.comboThemes.FormattingEnabled = True
        Me.comboThemes.Location = New System.Drawing.Point(0, 247)
        Me.comboThemes.Name = "comboThemes"
        Me.comboThemes.Size = New System.Drawing.Size(148, 21)
        Me.comboThemes.TabIndex = 5
        '
        'ToolStripActions
        '
        Me.ToolStripActions.AllowItemReorder = True
        Me.ToolStripActions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripActions.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStripActions.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripActions.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripActions.Name = "ToolStripActions"
        Me.ToolStripActions.Size = New System.Drawing.Size(148, 0)
        Me.ToolStripActions.TabIndex = 3
        Me.ToolStripActions.Text = "ToolStrip1"
        '
        'AxVelmelin3base1
        '
        Me.AxVelmelin3base1.Enabled = True
        Me.AxVelmelin3base1.Location = New System.Drawing.Point(6, 83)
        Me.AxVelmelin3base1.Name = "AxVelmelin3base1"
        Me.AxVelmelin3base1.OcxState = resources.GetObject("AxVelmelin3base1.OcxState")
        Me.AxVelmelin3base1.Size = New System.Drawing.Size(100, 50)
        Me.AxVelmelin3base1.TabIndex = 2
        Me.AxVelmelin3base1.Visible = False
        '
        'WebBrowserActions
        '
        Me.WebBrowserActions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowserActions.Location = New System.Drawing.Point(29, 0)
        Me.WebBrowserActions.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowserActions.Name = "WebBrowserActions"
        Me.WebBrowserActions.Size = New System.Drawing.Size(119, 209)
        Me.WebBrowserActions.TabIndex = 1
        '
        'ToolStripHelp
        '
        Me.ToolStripHelp.AllowItemReorder = True
        Me.ToolStripHelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolStripHelp.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripHelp.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStripHelp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenHelp, Me.OpenNoteUser, Me.OpenNoteQUARIVAN})
        Me.ToolStripHelp.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStripHelp.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripHelp.Name = "ToolStripHelp"
        Me.ToolStripHelp.Size = New System.Drawing.Size(29, 209)
        Me.ToolStripHelp.TabIndex = 0
        Me.ToolStripHelp.Text = "ToolStrip2"
        '
        'OpenHelp
        '
        Me.OpenHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenHelp.Enabled = False
        Me.OpenHelp.Image = CType(resources.GetObject("OpenHelp.Image"), System.Drawing.Image)
        Me.OpenHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenHelp.Name = "OpenHelp"
        Me.OpenHelp.Size = New System.Drawing.Size(26, 28)
        Me.OpenHelp.Text = "OpenHelp"
        '
        'OpenNoteUser
        '
        Me.OpenNoteUser.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenNoteUser.Image = CType(resources.GetObject("OpenNoteUser.Image"), System.Drawing.Image)
        Me.OpenNoteUser.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenNoteUser.Name = "OpenNoteUser"
        Me.OpenNoteUser.Size = New System.Drawing.Size(26, 28)
        Me.OpenNoteUser.Text = "OpenNoteUser"
        Me.OpenNoteUser.Visible = False
        '
        'OpenNoteQUARIVAN
        '
        Me.OpenNoteQUARIVAN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenNoteQUARIVAN.Image = CType(resources.GetObject("OpenNoteQUARIVAN.Image"), System.Drawing.Image)
        Me.OpenNoteQUARIVAN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenNoteQUARIVAN.Name = "OpenNoteQUARIVAN"
        Me.OpenNoteQUARIVAN.Size = New System.Drawing.Size(26, 28)
        Me.OpenNoteQUARIVAN.Text = "OpenNoteQUARIVAN"
        Me.OpenNoteQUARIVAN.Visible = False
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.ShArcMultiViewerMain)
        Me.SplitContainer3.Panel2Collapsed = True
        Me.SplitContainer3.Size = New System.Drawing.Size(463, 483)
        Me.SplitContainer3.SplitterDistance = 298
        Me.SplitContainer3.TabIndex = 6
        '
        'ShArcMultiViewerMain
        '
        Me.ShArcMultiViewerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShArcMultiViewerMain.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShArcMultiViewerMain.Location = New System.Drawing.Point(0, 0)
        Me.ShArcMultiViewerMain.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ShArcMultiViewerMain.Name = "ShArcMultiViewerMain"
        Me.ShArcMultiViewerMain.ShowBars = True
        Me.ShArcMultiViewerMain.ShowEditHandle = True
        Me.ShArcMultiViewerMain.ShowTooltip = True
        Me.ShArcMultiViewerMain.Size = New System.Drawing.Size(461, 481)
        Me.ShArcMultiViewerMain.SplittersLinked = True
        Me.ShArcMultiViewerMain.SuspendRedraw = False
        Me.ShArcMultiViewerMain.TabIndex = 1
        Me.ShArcMultiViewerMain.ViewersRefreshBehavior = ViewsRefreshBehavior.SameCellsize
        Me.ShArcMultiViewerMain.ViewersSameRectSize = True
        Me.ShArcMultiViewerMain.ViewersSameState = True
        Me.ShArcMultiViewerMain.ViewMode = MultiViewerMode.SingleView
        '
        'MenuStripMain
        '
        Me.MenuStripMain.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripMain.Name = "MenuStripMain"
        Me.MenuStripMain.Size = New System.Drawing.Size(617, 24)
        Me.MenuStripMain.TabIndex = 9
        Me.MenuStripMain.Text = "MenuStripMain"
        '
        'ToolStripMain
        '
        Me.ToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStripMain.Location = New System.Drawing.Point(0, 24)
        Me.ToolStripMain.Name = "ToolStripMain"
        Me.ToolStripMain.Size = New System.Drawing.Size(617, 25)
        Me.ToolStripMain.TabIndex = 10
        Me.ToolStripMain.Text = "ToolStrip1"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(12, 20)
        Me.ToolStripMenuItem1.Text = "ToolStripMenuItem1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ProjectHelp.png")
        Me.ImageList1.Images.SetKeyName(1, "ProjectHelpDown.png")
        Me.ImageList1.Images.SetKeyName(2, "ProjectInfo.png")
        Me.ImageList1.Images.SetKeyName(3, "ProjectInfoDown.png")
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(617, 554)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStripMain)
        Me.Controls.Add(Me.MainStatusStrip)
        Me.Controls.Add(Me.MenuStripMain)
        Me.Controls.Add(Me.ToolStripUserDefined)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStripMain
        Me.Name = "MainForm"
        Me.Text = "ALVIRIA GeoVIS Tools"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MainStatusStrip.ResumeLayout(False)
        Me.MainStatusStrip.PerformLayout()
        Me.ToolStripUserDefined.ResumeLayout(False)
        Me.ToolStripUserDefined.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        Me.TableActionsTree.ResumeLayout(False)
        Me.TableActionsTree.PerformLayout()
        Me.ToolStripActionMenu.ResumeLayout(False)
        Me.ToolStripActionMenu.PerformLayout()
        CType(Me.AxVelmelin3base1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripHelp.ResumeLayout(False)
        Me.ToolStripHelp.PerformLayout()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripUserDefined As System.Windows.Forms.ToolStrip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents comboThemes As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripActions As System.Windows.Forms.ToolStrip
    Friend WithEvents WebBrowserActions As System.Windows.Forms.WebBrowser
    Friend WithEvents ToolStripHelp As System.Windows.Forms.ToolStrip
    Friend WithEvents ImageListMain As System.Windows.Forms.ImageList
    Friend WithEvents OpenHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenNoteUser As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenNoteQUARIVAN As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStripMain As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents ScaleShow As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CoordinateShow As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TableActionsTree As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ActionTitle1 As System.Windows.Forms.Label
    Friend WithEvents ActionTitle4 As System.Windows.Forms.Label
    Friend WithEvents ActionList3 As System.Windows.Forms.ListView
    Friend WithEvents ActionTitle3 As System.Windows.Forms.Label
    Friend WithEvents ActionList2 As System.Windows.Forms.ListView
    Friend WithEvents ActionTitle2 As System.Windows.Forms.Label
    Friend WithEvents ActionList15 As System.Windows.Forms.ListView
    Friend WithEvents ActionTitle15 As System.Windows.Forms.Label
    Friend WithEvents ActionList14 As System.Windows.Forms.ListView
    Friend WithEvents ActionTitle14 As System.Windows.Forms.Label
    Friend WithEvents ActionList13 As System.Windows.Forms.ListView
    Friend WithEvents ActionTitle13 As System.Windows.Forms.Label
    Friend WithEvents ActionList12 As System.Windows.Forms.ListView
    Friend WithEvents ActionTitle12 As System.Windows.Forms.Label
    Friend WithEvents ActionList11 As System.Windows.Forms.ListView
    Friend WithEvents ActionTitle11 As System.Windows.Forms.Label
    Friend WithEvents ActionList10 As System.Windows.Forms.ListView
    Friend WithEvents ActionTitle10 As System.Windows.Forms.Label
    Friend WithEvents ActionList9 As System.Windows.Forms.ListView
    Friend WithEvents ActionTitle9 As System.Windows.Forms.Label
    Friend WithEvents ActionList8 As System.Windows.Forms.ListView
    Friend WithEvents ActionTitle8 As System.Windows.Forms.Label
    Friend WithEvents ActionList7 As System.Windows.Forms.ListView
    Friend WithEvents ActionTitle7 As System.Windows.Forms.Label
    Friend WithEvents ActionList6 As System.Windows.Forms.ListView
    Friend WithEvents ActionTitle6 As System.Windows.Forms.Label
    Friend WithEvents ActionList5 As System.Windows.Forms.ListView
    Friend WithEvents ActionTitle5 As System.Windows.Forms.Label
    Friend WithEvents ActionList4 As System.Windows.Forms.ListView
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripActionMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents ActionMenuGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents ActionMenuList As System.Windows.Forms.ToolStripButton
    Friend WithEvents ActionMenuIcon As System.Windows.Forms.ToolStripButton
    Friend WithEvents ActionMenuHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents LastTools As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ShArcMultiViewerMain As ShArcMultiViewer
    Friend WithEvents CURfirst As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CURprevious As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CURprogress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents CURnext As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CURlast As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CURdelitem As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents RUBBERreduce As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents RUBBERenlarge As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents WebBrowserInfo As System.Windows.Forms.WebBrowser
    Friend WithEvents ActionTitle0 As System.Windows.Forms.Label
    Friend WithEvents ActionList1 As System.Windows.Forms.ListView
    Friend WithEvents AxVelmelin3base1 As AxObteRia.AxVelmelin3base

End Class
