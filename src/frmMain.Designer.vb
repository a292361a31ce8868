<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuMain = New System.Windows.Forms.MenuStrip()
        Me.文件FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.登录搜狗帐户ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.退出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.编辑EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.基础词导入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.帮助HToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.视频教程ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.客服QQToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QQ群ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.关于AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.软件官网ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpTop = New System.Windows.Forms.GroupBox()
        Me.wbwSeo = New System.Windows.Forms.WebBrowser()
        Me.wbwgg = New System.Windows.Forms.WebBrowser()
        Me.wbwOnline = New System.Windows.Forms.WebBrowser()
        Me.grpKwLst = New System.Windows.Forms.GroupBox()
        Me.btnCopyKw1 = New System.Windows.Forms.Button()
        Me.btnClearKw1 = New System.Windows.Forms.Button()
        Me.btnAddKw = New System.Windows.Forms.Button()
        Me.lstBasicKw = New System.Windows.Forms.ListView()
        Me.grpOpt = New System.Windows.Forms.GroupBox()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.btnPause = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tmrSeoClick = New System.Windows.Forms.Timer(Me.components)
        Me.menuBasicKw = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.获取当前ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.删除选中ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除所有ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.复制ToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator()
        Me.复制选中ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.复制所有ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.统计数量ToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator()
        Me.删除重复关键词ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.数量统计ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSimilarKw = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.获取当前词的相关词ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.删除选中ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.清空列表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.复制选中ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.复制所有ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.数量统计ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDaoChu = New System.Windows.Forms.Button()
        Me.btnCopyKw2 = New System.Windows.Forms.Button()
        Me.btnClearKw2 = New System.Windows.Forms.Button()
        Me.btnDelRepeat = New System.Windows.Forms.Button()
        Me.lstSimilarKw = New System.Windows.Forms.ListView()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolBack = New System.Windows.Forms.ToolStripButton()
        Me.ToolForward = New System.Windows.Forms.ToolStripButton()
        Me.ToolRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolURL = New System.Windows.Forms.ToolStripComboBox()
        Me.wbwMain = New System.Windows.Forms.WebBrowser()
        Me.dlgSaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.MenuMain.SuspendLayout()
        Me.grpTop.SuspendLayout()
        Me.grpKwLst.SuspendLayout()
        Me.grpOpt.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.menuBasicKw.SuspendLayout()
        Me.menuSimilarKw.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuMain
        '
        Me.MenuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.文件FToolStripMenuItem, Me.编辑EToolStripMenuItem, Me.帮助HToolStripMenuItem, Me.关于AToolStripMenuItem})
        Me.MenuMain.Location = New System.Drawing.Point(0, 0)
        Me.MenuMain.Name = "MenuMain"
        Me.MenuMain.Size = New System.Drawing.Size(1023, 25)
        Me.MenuMain.TabIndex = 0
        Me.MenuMain.Text = "MenuStrip1"
        '
        '文件FToolStripMenuItem
        '
        Me.文件FToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.登录搜狗帐户ToolStripMenuItem, Me.退出ToolStripMenuItem})
        Me.文件FToolStripMenuItem.Name = "文件FToolStripMenuItem"
        Me.文件FToolStripMenuItem.Size = New System.Drawing.Size(58, 21)
        Me.文件FToolStripMenuItem.Text = "文件(&F)"
        '
        '登录搜狗帐户ToolStripMenuItem
        '
        Me.登录搜狗帐户ToolStripMenuItem.Name = "登录搜狗帐户ToolStripMenuItem"
        Me.登录搜狗帐户ToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.登录搜狗帐户ToolStripMenuItem.Text = "登录搜狗帐户"
        '
        '退出ToolStripMenuItem
        '
        Me.退出ToolStripMenuItem.Name = "退出ToolStripMenuItem"
        Me.退出ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.退出ToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.退出ToolStripMenuItem.Text = "退出"
        '
        '编辑EToolStripMenuItem
        '
        Me.编辑EToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.基础词导入ToolStripMenuItem})
        Me.编辑EToolStripMenuItem.Name = "编辑EToolStripMenuItem"
        Me.编辑EToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.编辑EToolStripMenuItem.Size = New System.Drawing.Size(59, 21)
        Me.编辑EToolStripMenuItem.Text = "编辑(&E)"
        '
        '基础词导入ToolStripMenuItem
        '
        Me.基础词导入ToolStripMenuItem.Name = "基础词导入ToolStripMenuItem"
        Me.基础词导入ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.基础词导入ToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.基础词导入ToolStripMenuItem.Text = "基础词导入"
        '
        '帮助HToolStripMenuItem
        '
        Me.帮助HToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.视频教程ToolStripMenuItem, Me.客服QQToolStripMenuItem, Me.QQ群ToolStripMenuItem})
        Me.帮助HToolStripMenuItem.Name = "帮助HToolStripMenuItem"
        Me.帮助HToolStripMenuItem.Size = New System.Drawing.Size(61, 21)
        Me.帮助HToolStripMenuItem.Text = "帮助(&H)"
        '
        '视频教程ToolStripMenuItem
        '
        Me.视频教程ToolStripMenuItem.Name = "视频教程ToolStripMenuItem"
        Me.视频教程ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.视频教程ToolStripMenuItem.Text = "视频教程"
        '
        '客服QQToolStripMenuItem
        '
        Me.客服QQToolStripMenuItem.Name = "客服QQToolStripMenuItem"
        Me.客服QQToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.客服QQToolStripMenuItem.Text = "客服QQ"
        '
        'QQ群ToolStripMenuItem
        '
        Me.QQ群ToolStripMenuItem.Name = "QQ群ToolStripMenuItem"
        Me.QQ群ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.QQ群ToolStripMenuItem.Text = "QQ群"
        '
        '关于AToolStripMenuItem
        '
        Me.关于AToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.软件官网ToolStripMenuItem})
        Me.关于AToolStripMenuItem.Name = "关于AToolStripMenuItem"
        Me.关于AToolStripMenuItem.Size = New System.Drawing.Size(60, 21)
        Me.关于AToolStripMenuItem.Text = "关于(&A)"
        '
        '软件官网ToolStripMenuItem
        '
        Me.软件官网ToolStripMenuItem.Name = "软件官网ToolStripMenuItem"
        Me.软件官网ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.软件官网ToolStripMenuItem.Text = "软件官网"
        '
        'grpTop
        '
        Me.grpTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTop.Controls.Add(Me.wbwSeo)
        Me.grpTop.Controls.Add(Me.wbwgg)
        Me.grpTop.Controls.Add(Me.wbwOnline)
        Me.grpTop.Location = New System.Drawing.Point(12, 25)
        Me.grpTop.Name = "grpTop"
        Me.grpTop.Size = New System.Drawing.Size(999, 37)
        Me.grpTop.TabIndex = 1
        Me.grpTop.TabStop = False
        '
        'wbwSeo
        '
        Me.wbwSeo.Location = New System.Drawing.Point(-1269, -13)
        Me.wbwSeo.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbwSeo.Name = "wbwSeo"
        Me.wbwSeo.Size = New System.Drawing.Size(93, 75)
        Me.wbwSeo.TabIndex = 9
        '
        'wbwgg
        '
        Me.wbwgg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wbwgg.Location = New System.Drawing.Point(6, 12)
        Me.wbwgg.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbwgg.Name = "wbwgg"
        Me.wbwgg.Size = New System.Drawing.Size(987, 20)
        Me.wbwgg.TabIndex = 11
        '
        'wbwOnline
        '
        Me.wbwOnline.Location = New System.Drawing.Point(-106, 12)
        Me.wbwOnline.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbwOnline.Name = "wbwOnline"
        Me.wbwOnline.Size = New System.Drawing.Size(75, 20)
        Me.wbwOnline.TabIndex = 3
        '
        'grpKwLst
        '
        Me.grpKwLst.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpKwLst.Controls.Add(Me.btnCopyKw1)
        Me.grpKwLst.Controls.Add(Me.btnClearKw1)
        Me.grpKwLst.Controls.Add(Me.btnAddKw)
        Me.grpKwLst.Controls.Add(Me.lstBasicKw)
        Me.grpKwLst.Location = New System.Drawing.Point(12, 68)
        Me.grpKwLst.Name = "grpKwLst"
        Me.grpKwLst.Size = New System.Drawing.Size(216, 452)
        Me.grpKwLst.TabIndex = 2
        Me.grpKwLst.TabStop = False
        Me.grpKwLst.Text = "基础词列表 "
        '
        'btnCopyKw1
        '
        Me.btnCopyKw1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCopyKw1.Location = New System.Drawing.Point(6, 422)
        Me.btnCopyKw1.Name = "btnCopyKw1"
        Me.btnCopyKw1.Size = New System.Drawing.Size(204, 23)
        Me.btnCopyKw1.TabIndex = 10
        Me.btnCopyKw1.Text = "导 出 到 TXT 文 件 中"
        Me.btnCopyKw1.UseVisualStyleBackColor = True
        '
        'btnClearKw1
        '
        Me.btnClearKw1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClearKw1.Location = New System.Drawing.Point(6, 393)
        Me.btnClearKw1.Name = "btnClearKw1"
        Me.btnClearKw1.Size = New System.Drawing.Size(204, 23)
        Me.btnClearKw1.TabIndex = 7
        Me.btnClearKw1.Text = "清 空 基 础 词"
        Me.btnClearKw1.UseVisualStyleBackColor = True
        '
        'btnAddKw
        '
        Me.btnAddKw.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddKw.Location = New System.Drawing.Point(6, 364)
        Me.btnAddKw.Name = "btnAddKw"
        Me.btnAddKw.Size = New System.Drawing.Size(204, 23)
        Me.btnAddKw.TabIndex = 6
        Me.btnAddKw.Text = "添 加 基 础 词"
        Me.btnAddKw.UseVisualStyleBackColor = True
        '
        'lstBasicKw
        '
        Me.lstBasicKw.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstBasicKw.Location = New System.Drawing.Point(6, 20)
        Me.lstBasicKw.Name = "lstBasicKw"
        Me.lstBasicKw.Size = New System.Drawing.Size(204, 338)
        Me.lstBasicKw.TabIndex = 4
        Me.lstBasicKw.UseCompatibleStateImageBehavior = False
        '
        'grpOpt
        '
        Me.grpOpt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpOpt.Controls.Add(Me.btnStop)
        Me.grpOpt.Controls.Add(Me.btnPause)
        Me.grpOpt.Controls.Add(Me.btnStart)
        Me.grpOpt.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.grpOpt.Location = New System.Drawing.Point(12, 525)
        Me.grpOpt.Name = "grpOpt"
        Me.grpOpt.Size = New System.Drawing.Size(216, 49)
        Me.grpOpt.TabIndex = 3
        Me.grpOpt.TabStop = False
        Me.grpOpt.Text = "获取相关词操作"
        '
        'btnStop
        '
        Me.btnStop.Enabled = False
        Me.btnStop.Location = New System.Drawing.Point(145, 20)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(65, 23)
        Me.btnStop.TabIndex = 7
        Me.btnStop.Text = "结束获取"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnPause
        '
        Me.btnPause.Enabled = False
        Me.btnPause.Location = New System.Drawing.Point(75, 20)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(66, 23)
        Me.btnPause.TabIndex = 6
        Me.btnPause.Text = "暂 停"
        Me.btnPause.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(6, 20)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(65, 23)
        Me.btnStart.TabIndex = 5
        Me.btnStart.Text = "开始获取"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 578)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1023, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'tmrSeoClick
        '
        Me.tmrSeoClick.Interval = 1000
        '
        'menuBasicKw
        '
        Me.menuBasicKw.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.获取当前ToolStripMenuItem, Me.ToolStripMenuItem4, Me.删除选中ToolStripMenuItem, Me.删除所有ToolStripMenuItem, Me.复制ToolStripMenuItem, Me.复制选中ToolStripMenuItem, Me.复制所有ToolStripMenuItem, Me.统计数量ToolStripMenuItem, Me.删除重复关键词ToolStripMenuItem, Me.ToolStripMenuItem3, Me.数量统计ToolStripMenuItem})
        Me.menuBasicKw.Name = "menuBasicKw"
        Me.menuBasicKw.Size = New System.Drawing.Size(185, 182)
        '
        '获取当前ToolStripMenuItem
        '
        Me.获取当前ToolStripMenuItem.Name = "获取当前ToolStripMenuItem"
        Me.获取当前ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.获取当前ToolStripMenuItem.Text = "获取当前词的相关词"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(181, 6)
        '
        '删除选中ToolStripMenuItem
        '
        Me.删除选中ToolStripMenuItem.Name = "删除选中ToolStripMenuItem"
        Me.删除选中ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.删除选中ToolStripMenuItem.Text = "删除选中"
        '
        '删除所有ToolStripMenuItem
        '
        Me.删除所有ToolStripMenuItem.Name = "删除所有ToolStripMenuItem"
        Me.删除所有ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.删除所有ToolStripMenuItem.Text = "清空列表"
        '
        '复制ToolStripMenuItem
        '
        Me.复制ToolStripMenuItem.Name = "复制ToolStripMenuItem"
        Me.复制ToolStripMenuItem.Size = New System.Drawing.Size(181, 6)
        '
        '复制选中ToolStripMenuItem
        '
        Me.复制选中ToolStripMenuItem.Name = "复制选中ToolStripMenuItem"
        Me.复制选中ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.复制选中ToolStripMenuItem.Text = "复制选中"
        '
        '复制所有ToolStripMenuItem
        '
        Me.复制所有ToolStripMenuItem.Name = "复制所有ToolStripMenuItem"
        Me.复制所有ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.复制所有ToolStripMenuItem.Text = "导出所有"
        '
        '统计数量ToolStripMenuItem
        '
        Me.统计数量ToolStripMenuItem.Name = "统计数量ToolStripMenuItem"
        Me.统计数量ToolStripMenuItem.Size = New System.Drawing.Size(181, 6)
        '
        '删除重复关键词ToolStripMenuItem
        '
        Me.删除重复关键词ToolStripMenuItem.Name = "删除重复关键词ToolStripMenuItem"
        Me.删除重复关键词ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.删除重复关键词ToolStripMenuItem.Text = "删除重复关键词"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(181, 6)
        '
        '数量统计ToolStripMenuItem
        '
        Me.数量统计ToolStripMenuItem.Name = "数量统计ToolStripMenuItem"
        Me.数量统计ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.数量统计ToolStripMenuItem.Text = "数量统计"
        '
        'menuSimilarKw
        '
        Me.menuSimilarKw.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.获取当前词的相关词ToolStripMenuItem, Me.ToolStripMenuItem5, Me.删除选中ToolStripMenuItem1, Me.清空列表ToolStripMenuItem, Me.ToolStripMenuItem1, Me.复制选中ToolStripMenuItem1, Me.复制所有ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.数量统计ToolStripMenuItem1})
        Me.menuSimilarKw.Name = "menuSimilarKw"
        Me.menuSimilarKw.Size = New System.Drawing.Size(185, 154)
        '
        '获取当前词的相关词ToolStripMenuItem
        '
        Me.获取当前词的相关词ToolStripMenuItem.Name = "获取当前词的相关词ToolStripMenuItem"
        Me.获取当前词的相关词ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.获取当前词的相关词ToolStripMenuItem.Text = "获取当前词的相关词"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(181, 6)
        '
        '删除选中ToolStripMenuItem1
        '
        Me.删除选中ToolStripMenuItem1.Name = "删除选中ToolStripMenuItem1"
        Me.删除选中ToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.删除选中ToolStripMenuItem1.Text = "删除选中"
        '
        '清空列表ToolStripMenuItem
        '
        Me.清空列表ToolStripMenuItem.Name = "清空列表ToolStripMenuItem"
        Me.清空列表ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.清空列表ToolStripMenuItem.Text = "清空列表"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(181, 6)
        '
        '复制选中ToolStripMenuItem1
        '
        Me.复制选中ToolStripMenuItem1.Name = "复制选中ToolStripMenuItem1"
        Me.复制选中ToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.复制选中ToolStripMenuItem1.Text = "复制选中"
        '
        '复制所有ToolStripMenuItem1
        '
        Me.复制所有ToolStripMenuItem1.Name = "复制所有ToolStripMenuItem1"
        Me.复制所有ToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.复制所有ToolStripMenuItem1.Text = "导出所有"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(181, 6)
        '
        '数量统计ToolStripMenuItem1
        '
        Me.数量统计ToolStripMenuItem1.Name = "数量统计ToolStripMenuItem1"
        Me.数量统计ToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.数量统计ToolStripMenuItem1.Text = "数量统计"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(233, 68)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstSimilarKw)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStrip1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.wbwMain)
        Me.SplitContainer1.Size = New System.Drawing.Size(778, 506)
        Me.SplitContainer1.SplitterDistance = 149
        Me.SplitContainer1.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnDaoChu)
        Me.GroupBox1.Controls.Add(Me.btnCopyKw2)
        Me.GroupBox1.Controls.Add(Me.btnClearKw2)
        Me.GroupBox1.Controls.Add(Me.btnDelRepeat)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(778, 42)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "相关词列表操作"
        '
        'btnDaoChu
        '
        Me.btnDaoChu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDaoChu.Location = New System.Drawing.Point(550, 14)
        Me.btnDaoChu.Name = "btnDaoChu"
        Me.btnDaoChu.Size = New System.Drawing.Size(138, 23)
        Me.btnDaoChu.TabIndex = 13
        Me.btnDaoChu.Text = "导出到TXT(所有)"
        Me.btnDaoChu.UseVisualStyleBackColor = True
        '
        'btnCopyKw2
        '
        Me.btnCopyKw2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCopyKw2.Location = New System.Drawing.Point(397, 14)
        Me.btnCopyKw2.Name = "btnCopyKw2"
        Me.btnCopyKw2.Size = New System.Drawing.Size(138, 23)
        Me.btnCopyKw2.TabIndex = 12
        Me.btnCopyKw2.Text = "导出到TXT(仅关键词)"
        Me.btnCopyKw2.UseVisualStyleBackColor = True
        '
        'btnClearKw2
        '
        Me.btnClearKw2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClearKw2.Location = New System.Drawing.Point(244, 14)
        Me.btnClearKw2.Name = "btnClearKw2"
        Me.btnClearKw2.Size = New System.Drawing.Size(138, 23)
        Me.btnClearKw2.TabIndex = 10
        Me.btnClearKw2.Text = "清 空 相 关 词"
        Me.btnClearKw2.UseVisualStyleBackColor = True
        '
        'btnDelRepeat
        '
        Me.btnDelRepeat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelRepeat.Location = New System.Drawing.Point(91, 14)
        Me.btnDelRepeat.Name = "btnDelRepeat"
        Me.btnDelRepeat.Size = New System.Drawing.Size(138, 23)
        Me.btnDelRepeat.TabIndex = 9
        Me.btnDelRepeat.Text = "相 关 词 去 重"
        Me.btnDelRepeat.UseVisualStyleBackColor = True
        '
        'lstSimilarKw
        '
        Me.lstSimilarKw.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSimilarKw.Location = New System.Drawing.Point(0, 43)
        Me.lstSimilarKw.Name = "lstSimilarKw"
        Me.lstSimilarKw.Size = New System.Drawing.Size(778, 106)
        Me.lstSimilarKw.TabIndex = 6
        Me.lstSimilarKw.UseCompatibleStateImageBehavior = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AllowItemReorder = True
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBack, Me.ToolForward, Me.ToolRefresh, Me.ToolStop, Me.ToolStripLabel1, Me.ToolURL})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(778, 32)
        Me.ToolStrip1.TabIndex = 19
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolBack
        '
        Me.ToolBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBack.Image = CType(resources.GetObject("ToolBack.Image"), System.Drawing.Image)
        Me.ToolBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBack.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolBack.Name = "ToolBack"
        Me.ToolBack.Size = New System.Drawing.Size(24, 29)
        Me.ToolBack.Text = "ToolStripButton1"
        Me.ToolBack.ToolTipText = "后退"
        '
        'ToolForward
        '
        Me.ToolForward.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolForward.Image = CType(resources.GetObject("ToolForward.Image"), System.Drawing.Image)
        Me.ToolForward.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolForward.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolForward.Name = "ToolForward"
        Me.ToolForward.Size = New System.Drawing.Size(24, 29)
        Me.ToolForward.Text = "ToolStripButton2"
        Me.ToolForward.ToolTipText = "后退"
        '
        'ToolRefresh
        '
        Me.ToolRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolRefresh.Image = CType(resources.GetObject("ToolRefresh.Image"), System.Drawing.Image)
        Me.ToolRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolRefresh.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolRefresh.Name = "ToolRefresh"
        Me.ToolRefresh.Size = New System.Drawing.Size(24, 29)
        Me.ToolRefresh.Text = "ToolStripButton3"
        Me.ToolRefresh.ToolTipText = "刷新"
        '
        'ToolStop
        '
        Me.ToolStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStop.Image = CType(resources.GetObject("ToolStop.Image"), System.Drawing.Image)
        Me.ToolStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStop.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolStop.Name = "ToolStop"
        Me.ToolStop.Size = New System.Drawing.Size(24, 29)
        Me.ToolStop.Text = "ToolStripButton4"
        Me.ToolStop.ToolTipText = "停止"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(44, 29)
        Me.ToolStripLabel1.Text = "地址："
        '
        'ToolURL
        '
        Me.ToolURL.AutoSize = False
        Me.ToolURL.Font = New System.Drawing.Font("微软雅黑", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ToolURL.Name = "ToolURL"
        Me.ToolURL.Size = New System.Drawing.Size(585, 22)
        '
        'wbwMain
        '
        Me.wbwMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wbwMain.Location = New System.Drawing.Point(0, 35)
        Me.wbwMain.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbwMain.Name = "wbwMain"
        Me.wbwMain.Size = New System.Drawing.Size(778, 316)
        Me.wbwMain.TabIndex = 17
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1023, 600)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.grpOpt)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.grpKwLst)
        Me.Controls.Add(Me.grpTop)
        Me.Controls.Add(Me.MenuMain)
        Me.MainMenuStrip = Me.MenuMain
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "红阳搜狗竞价相关词批量获取工具 - www.softhost.example QQ：12345678 23456789 34567890"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuMain.ResumeLayout(False)
        Me.MenuMain.PerformLayout()
        Me.grpTop.ResumeLayout(False)
        Me.grpKwLst.ResumeLayout(False)
        Me.grpOpt.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.menuBasicKw.ResumeLayout(False)
        Me.menuSimilarKw.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents 文件FToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 退出ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 编辑EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 基础词导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 帮助HToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 视频教程ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 客服QQToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QQ群ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 关于AToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 软件官网ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpTop As System.Windows.Forms.GroupBox
    Friend WithEvents wbwOnline As System.Windows.Forms.WebBrowser
    Friend WithEvents wbwgg As System.Windows.Forms.WebBrowser
    Friend WithEvents grpKwLst As System.Windows.Forms.GroupBox
    Friend WithEvents btnClearKw1 As System.Windows.Forms.Button
    Friend WithEvents btnAddKw As System.Windows.Forms.Button
    Friend WithEvents btnCopyKw1 As System.Windows.Forms.Button
    Friend WithEvents grpOpt As System.Windows.Forms.GroupBox
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tmrSeoClick As System.Windows.Forms.Timer
    Private WithEvents lstBasicKw As System.Windows.Forms.ListView
    Friend WithEvents menuBasicKw As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 删除选中ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除所有ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制选中ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制所有ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制ToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 统计数量ToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 数量统计ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSimilarKw As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 删除选中ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 清空列表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 复制选中ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制所有ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 数量统计ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除重复关键词ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 获取当前ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 获取当前词的相关词ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 登录搜狗帐户ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents wbwMain As System.Windows.Forms.WebBrowser
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolForward As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolURL As System.Windows.Forms.ToolStripComboBox
    Private WithEvents lstSimilarKw As System.Windows.Forms.ListView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCopyKw2 As System.Windows.Forms.Button
    Friend WithEvents btnClearKw2 As System.Windows.Forms.Button
    Friend WithEvents btnDelRepeat As System.Windows.Forms.Button
    Friend WithEvents wbwSeo As System.Windows.Forms.WebBrowser
    Friend WithEvents btnDaoChu As System.Windows.Forms.Button
    Friend WithEvents dlgSaveFile As System.Windows.Forms.SaveFileDialog

End Class
