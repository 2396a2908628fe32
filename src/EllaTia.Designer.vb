Option Strict On

Partial Public Class EllaTia
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EllaTia))
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.宛先初期化ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.宛先開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.宛先上書き保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.宛先名前を付けて保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Ping結果保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.元に戻すToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.やり直しToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.切り取りToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.コピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.貼り付けToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.すべて選択ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ツールToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.カスタマイズToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.オプションToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.内容ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.インデックスToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.検索ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.バージョン情報ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdStop = New System.Windows.Forms.Button()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.cmdReady = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.TabBase = New System.Windows.Forms.TabControl()
        Me.TabList = New System.Windows.Forms.TabPage()
        Me.PingParamList = New DataGridViewBeldelor()
        Me.PingEnable = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Destination = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Address = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Interval = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PacketSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TimeOut = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TTL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DFFlag = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Slow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Comment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Dummy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PingParamListBase = New System.Windows.Forms.TextBox()
        Me.TabGraph = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabLog = New System.Windows.Forms.TabPage()
        Me.PingResultLog = New DataGridViewBeldelor()
        Me.Ch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Result = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PingSendClock = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DestinationName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DestinationIP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReplyIP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RoundTrip = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReplySize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReplyTTL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReplyDelay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CommentR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DummyR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PingResultLogBase = New System.Windows.Forms.TextBox()
        Me.chkRealTimeGraph = New System.Windows.Forms.CheckBox()
        Me.chkRealTimeLog = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1.SuspendLayout()
        Me.TabBase.SuspendLayout()
        Me.TabList.SuspendLayout()
        CType(Me.PingParamList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabGraph.SuspendLayout()
        Me.TabLog.SuspendLayout()
        CType(Me.PingResultLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルToolStripMenuItem, Me.編集ToolStripMenuItem, Me.ツールToolStripMenuItem, Me.ヘルプToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(792, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルToolStripMenuItem
        '
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.宛先初期化ToolStripMenuItem, Me.宛先開くToolStripMenuItem, Me.toolStripSeparator, Me.宛先上書き保存ToolStripMenuItem, Me.宛先名前を付けて保存ToolStripMenuItem, Me.toolStripSeparator1, Me.Ping結果保存ToolStripMenuItem, Me.toolStripSeparator2, Me.終了ToolStripMenuItem})
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        Me.ファイルToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.ファイルToolStripMenuItem.Text = "ファイル(&F)"
        '
        '宛先初期化ToolStripMenuItem
        '
        Me.宛先初期化ToolStripMenuItem.Image = CType(resources.GetObject("宛先初期化ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.宛先初期化ToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.宛先初期化ToolStripMenuItem.Name = "宛先初期化ToolStripMenuItem"
        Me.宛先初期化ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.宛先初期化ToolStripMenuItem.Size = New System.Drawing.Size(293, 22)
        Me.宛先初期化ToolStripMenuItem.Text = "宛先一覧 初期化(&N)"
        '
        '宛先開くToolStripMenuItem
        '
        Me.宛先開くToolStripMenuItem.Image = CType(resources.GetObject("宛先開くToolStripMenuItem.Image"), System.Drawing.Image)
        Me.宛先開くToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.宛先開くToolStripMenuItem.Name = "宛先開くToolStripMenuItem"
        Me.宛先開くToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.宛先開くToolStripMenuItem.Size = New System.Drawing.Size(293, 22)
        Me.宛先開くToolStripMenuItem.Text = "宛先一覧 開く(&O)"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(290, 6)
        '
        '宛先上書き保存ToolStripMenuItem
        '
        Me.宛先上書き保存ToolStripMenuItem.Image = CType(resources.GetObject("宛先上書き保存ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.宛先上書き保存ToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.宛先上書き保存ToolStripMenuItem.Name = "宛先上書き保存ToolStripMenuItem"
        Me.宛先上書き保存ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.宛先上書き保存ToolStripMenuItem.Size = New System.Drawing.Size(293, 22)
        Me.宛先上書き保存ToolStripMenuItem.Text = "宛先一覧 上書き保存(&S)"
        '
        '宛先名前を付けて保存ToolStripMenuItem
        '
        Me.宛先名前を付けて保存ToolStripMenuItem.Image = CType(resources.GetObject("宛先名前を付けて保存ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.宛先名前を付けて保存ToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.宛先名前を付けて保存ToolStripMenuItem.Name = "宛先名前を付けて保存ToolStripMenuItem"
        Me.宛先名前を付けて保存ToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.宛先名前を付けて保存ToolStripMenuItem.Size = New System.Drawing.Size(293, 22)
        Me.宛先名前を付けて保存ToolStripMenuItem.Text = "宛先一覧 名前を付けて保存(&A)"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(290, 6)
        '
        'Ping結果保存ToolStripMenuItem
        '
        Me.Ping結果保存ToolStripMenuItem.Image = CType(resources.GetObject("Ping結果保存ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.Ping結果保存ToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Ping結果保存ToolStripMenuItem.Name = "Ping結果保存ToolStripMenuItem"
        Me.Ping結果保存ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.Ping結果保存ToolStripMenuItem.Size = New System.Drawing.Size(293, 22)
        Me.Ping結果保存ToolStripMenuItem.Text = "Ping結果 保存(&K)"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(290, 6)
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.Image = CType(resources.GetObject("終了ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.終了ToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        Me.終了ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.終了ToolStripMenuItem.Size = New System.Drawing.Size(293, 22)
        Me.終了ToolStripMenuItem.Text = "EllaTia 終了(&X)"
        '
        '編集ToolStripMenuItem
        '
        Me.編集ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.元に戻すToolStripMenuItem, Me.やり直しToolStripMenuItem, Me.toolStripSeparator3, Me.切り取りToolStripMenuItem, Me.コピーToolStripMenuItem, Me.貼り付けToolStripMenuItem, Me.toolStripSeparator4, Me.すべて選択ToolStripMenuItem})
        Me.編集ToolStripMenuItem.Name = "編集ToolStripMenuItem"
        Me.編集ToolStripMenuItem.Size = New System.Drawing.Size(104, 20)
        Me.編集ToolStripMenuItem.Text = "編集できません(&E)"
        '
        '元に戻すToolStripMenuItem
        '
        Me.元に戻すToolStripMenuItem.Image = CType(resources.GetObject("元に戻すToolStripMenuItem.Image"), System.Drawing.Image)
        Me.元に戻すToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.元に戻すToolStripMenuItem.Name = "元に戻すToolStripMenuItem"
        Me.元に戻すToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.元に戻すToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.元に戻すToolStripMenuItem.Text = "元に戻す(&U)"
        '
        'やり直しToolStripMenuItem
        '
        Me.やり直しToolStripMenuItem.Image = CType(resources.GetObject("やり直しToolStripMenuItem.Image"), System.Drawing.Image)
        Me.やり直しToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.やり直しToolStripMenuItem.Name = "やり直しToolStripMenuItem"
        Me.やり直しToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.やり直しToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.やり直しToolStripMenuItem.Text = "やり直し(&R)"
        '
        'toolStripSeparator3
        '
        Me.toolStripSeparator3.Name = "toolStripSeparator3"
        Me.toolStripSeparator3.Size = New System.Drawing.Size(174, 6)
        '
        '切り取りToolStripMenuItem
        '
        Me.切り取りToolStripMenuItem.Image = CType(resources.GetObject("切り取りToolStripMenuItem.Image"), System.Drawing.Image)
        Me.切り取りToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.切り取りToolStripMenuItem.Name = "切り取りToolStripMenuItem"
        Me.切り取りToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.切り取りToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.切り取りToolStripMenuItem.Text = "切り取り(&T)"
        '
        'コピーToolStripMenuItem
        '
        Me.コピーToolStripMenuItem.Image = CType(resources.GetObject("コピーToolStripMenuItem.Image"), System.Drawing.Image)
        Me.コピーToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.コピーToolStripMenuItem.Name = "コピーToolStripMenuItem"
        Me.コピーToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.コピーToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.コピーToolStripMenuItem.Text = "コピー(&C)"
        '
        '貼り付けToolStripMenuItem
        '
        Me.貼り付けToolStripMenuItem.Image = CType(resources.GetObject("貼り付けToolStripMenuItem.Image"), System.Drawing.Image)
        Me.貼り付けToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.貼り付けToolStripMenuItem.Name = "貼り付けToolStripMenuItem"
        Me.貼り付けToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.貼り付けToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.貼り付けToolStripMenuItem.Text = "貼り付け(&P)"
        '
        'toolStripSeparator4
        '
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        Me.toolStripSeparator4.Size = New System.Drawing.Size(174, 6)
        '
        'すべて選択ToolStripMenuItem
        '
        Me.すべて選択ToolStripMenuItem.Name = "すべて選択ToolStripMenuItem"
        Me.すべて選択ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.すべて選択ToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.すべて選択ToolStripMenuItem.Text = "すべて選択(&A)"
        '
        'ツールToolStripMenuItem
        '
        Me.ツールToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.カスタマイズToolStripMenuItem, Me.オプションToolStripMenuItem})
        Me.ツールToolStripMenuItem.Name = "ツールToolStripMenuItem"
        Me.ツールToolStripMenuItem.Size = New System.Drawing.Size(118, 20)
        Me.ツールToolStripMenuItem.Text = "ツールはありません(&T)"
        '
        'カスタマイズToolStripMenuItem
        '
        Me.カスタマイズToolStripMenuItem.Name = "カスタマイズToolStripMenuItem"
        Me.カスタマイズToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.カスタマイズToolStripMenuItem.Text = "カスタマイズ"
        '
        'オプションToolStripMenuItem
        '
        Me.オプションToolStripMenuItem.Name = "オプションToolStripMenuItem"
        Me.オプションToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.オプションToolStripMenuItem.Text = "オプション"
        '
        'ヘルプToolStripMenuItem
        '
        Me.ヘルプToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.内容ToolStripMenuItem, Me.インデックスToolStripMenuItem, Me.検索ToolStripMenuItem, Me.toolStripSeparator5, Me.バージョン情報ToolStripMenuItem})
        Me.ヘルプToolStripMenuItem.Name = "ヘルプToolStripMenuItem"
        Me.ヘルプToolStripMenuItem.Size = New System.Drawing.Size(118, 20)
        Me.ヘルプToolStripMenuItem.Text = "ヘルプになりません(&H)"
        '
        '内容ToolStripMenuItem
        '
        Me.内容ToolStripMenuItem.Name = "内容ToolStripMenuItem"
        Me.内容ToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.内容ToolStripMenuItem.Text = "内容"
        '
        'インデックスToolStripMenuItem
        '
        Me.インデックスToolStripMenuItem.Name = "インデックスToolStripMenuItem"
        Me.インデックスToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.インデックスToolStripMenuItem.Text = "インデックス"
        '
        '検索ToolStripMenuItem
        '
        Me.検索ToolStripMenuItem.Name = "検索ToolStripMenuItem"
        Me.検索ToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.検索ToolStripMenuItem.Text = "検索"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(142, 6)
        '
        'バージョン情報ToolStripMenuItem
        '
        Me.バージョン情報ToolStripMenuItem.Name = "バージョン情報ToolStripMenuItem"
        Me.バージョン情報ToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.バージョン情報ToolStripMenuItem.Text = "バージョン情報..."
        '
        'cmdStop
        '
        Me.cmdStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdStop.Enabled = False
        Me.cmdStop.Location = New System.Drawing.Point(244, 382)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(96, 32)
        Me.cmdStop.TabIndex = 16
        Me.cmdStop.Text = "Ping 停止"
        Me.cmdStop.UseVisualStyleBackColor = True
        '
        'cmdStart
        '
        Me.cmdStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdStart.Enabled = False
        Me.cmdStart.Location = New System.Drawing.Point(142, 382)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(96, 32)
        Me.cmdStart.TabIndex = 15
        Me.cmdStart.Text = "Ping 開始"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'cmdReady
        '
        Me.cmdReady.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdReady.Location = New System.Drawing.Point(142, 344)
        Me.cmdReady.Name = "cmdReady"
        Me.cmdReady.Size = New System.Drawing.Size(96, 32)
        Me.cmdReady.TabIndex = 14
        Me.cmdReady.Text = "Ping 準備"
        Me.cmdReady.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(571, 367)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(61, 27)
        Me.Button2.TabIndex = 13
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(378, 344)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox2.Size = New System.Drawing.Size(187, 48)
        Me.TextBox2.TabIndex = 12
        Me.TextBox2.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox1.Location = New System.Drawing.Point(571, 344)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(187, 19)
        Me.TextBox1.TabIndex = 11
        Me.TextBox1.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(683, 369)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Test"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "lst"
        Me.OpenFileDialog1.FileName = "EllaTia.lst"
        Me.OpenFileDialog1.Filter = "宛先一覧ファイル (*.lst)|*.lst|CSV ファイル(*.csv)|*.csv"
        Me.OpenFileDialog1.Tag = ""
        Me.OpenFileDialog1.Title = "宛先ファイルを開く"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "lst"
        Me.SaveFileDialog1.FileName = "EllaTia.lst"
        Me.SaveFileDialog1.Filter = "宛先一覧ファイル (*.lst)|*.lst|CSV ファイル(*.csv)|*.csv"
        Me.SaveFileDialog1.Tag = ""
        Me.SaveFileDialog1.Title = "宛先ファイルに名前を付けて保存"
        '
        'SaveFileDialog2
        '
        Me.SaveFileDialog2.DefaultExt = "csv"
        Me.SaveFileDialog2.FileName = "EllaTia.csv"
        Me.SaveFileDialog2.Filter = "Ping結果(*.csv)|*.csv"
        Me.SaveFileDialog2.Title = "Ping結果に名前を付けて保存"
        '
        'cmdTest
        '
        Me.cmdTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdTest.Enabled = False
        Me.cmdTest.Location = New System.Drawing.Point(244, 344)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(96, 32)
        Me.cmdTest.TabIndex = 17
        Me.cmdTest.Text = "Ping 試し"
        Me.cmdTest.UseVisualStyleBackColor = True
        '
        'TabBase
        '
        Me.TabBase.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabBase.Controls.Add(Me.TabList)
        Me.TabBase.Controls.Add(Me.TabGraph)
        Me.TabBase.Controls.Add(Me.TabLog)
        Me.TabBase.Location = New System.Drawing.Point(6, 30)
        Me.TabBase.Multiline = True
        Me.TabBase.Name = "TabBase"
        Me.TabBase.Padding = New System.Drawing.Point(12, 3)
        Me.TabBase.SelectedIndex = 0
        Me.TabBase.Size = New System.Drawing.Size(782, 306)
        Me.TabBase.TabIndex = 18
        '
        'TabList
        '
        Me.TabList.Controls.Add(Me.PingParamList)
        Me.TabList.Controls.Add(Me.PingParamListBase)
        Me.TabList.Location = New System.Drawing.Point(4, 21)
        Me.TabList.Name = "TabList"
        Me.TabList.Padding = New System.Windows.Forms.Padding(3)
        Me.TabList.Size = New System.Drawing.Size(774, 281)
        Me.TabList.TabIndex = 0
        Me.TabList.Text = "宛先一覧"
        Me.TabList.UseVisualStyleBackColor = True
        '
        'PingParamList
        '
        Me.PingParamList.AllowUserToAddRows = False
        Me.PingParamList.AllowUserToDeleteRows = False
        Me.PingParamList.AllowUserToResizeRows = False
        Me.PingParamList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PingParamList.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle22.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PingParamList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.PingParamList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.PingParamList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PingEnable, Me.Destination, Me.Address, Me.Interval, Me.PacketSize, Me.TimeOut, Me.TTL, Me.DFFlag, Me.Slow, Me.Comment, Me.Dummy})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PingParamList.DefaultCellStyle = DataGridViewCellStyle1
        Me.PingParamList.GridColor = System.Drawing.SystemColors.AppWorkspace
        Me.PingParamList.Location = New System.Drawing.Point(2, 4)
        Me.PingParamList.Name = "PingParamList"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PingParamList.RowHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.PingParamList.RowHeadersWidth = 80
        Me.PingParamList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.PingParamList.RowTemplate.Height = 21
        Me.PingParamList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.PingParamList.Size = New System.Drawing.Size(767, 272)
        Me.PingParamList.StandardTab = True
        Me.PingParamList.TabIndex = 5
        '
        'PingEnable
        '
        Me.PingEnable.HeaderText = "Ping"
        Me.PingEnable.Name = "PingEnable"
        Me.PingEnable.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PingEnable.ThreeState = True
        Me.PingEnable.Width = 40
        '
        'Destination
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Destination.DefaultCellStyle = DataGridViewCellStyle3
        Me.Destination.HeaderText = "Destination"
        Me.Destination.MaxInputLength = 200
        Me.Destination.MinimumWidth = 80
        Me.Destination.Name = "Destination"
        Me.Destination.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Address
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Address.DefaultCellStyle = DataGridViewCellStyle17
        Me.Address.HeaderText = "IP Address"
        Me.Address.MaxInputLength = 16
        Me.Address.Name = "Address"
        Me.Address.ReadOnly = True
        Me.Address.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Address.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Address.Width = 90
        '
        'Interval
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Interval.DefaultCellStyle = DataGridViewCellStyle7
        Me.Interval.HeaderText = "Interval"
        Me.Interval.MaxInputLength = 6
        Me.Interval.Name = "Interval"
        Me.Interval.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Interval.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Interval.Width = 60
        '
        'PacketSize
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.PacketSize.DefaultCellStyle = DataGridViewCellStyle8
        Me.PacketSize.HeaderText = "Size"
        Me.PacketSize.MaxInputLength = 4
        Me.PacketSize.Name = "PacketSize"
        Me.PacketSize.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PacketSize.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PacketSize.Width = 40
        '
        'TimeOut
        '
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.TimeOut.DefaultCellStyle = DataGridViewCellStyle23
        Me.TimeOut.HeaderText = "TimeOut"
        Me.TimeOut.MaxInputLength = 5
        Me.TimeOut.Name = "TimeOut"
        Me.TimeOut.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TimeOut.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TimeOut.Width = 60
        '
        'TTL
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.TTL.DefaultCellStyle = DataGridViewCellStyle9
        Me.TTL.HeaderText = "TTL"
        Me.TTL.MaxInputLength = 3
        Me.TTL.Name = "TTL"
        Me.TTL.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TTL.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TTL.Width = 40
        '
        'DFFlag
        '
        Me.DFFlag.HeaderText = "DF"
        Me.DFFlag.Name = "DFFlag"
        Me.DFFlag.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DFFlag.ThreeState = True
        Me.DFFlag.Width = 40
        '
        'Slow
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Slow.DefaultCellStyle = DataGridViewCellStyle4
        Me.Slow.HeaderText = "Slow"
        Me.Slow.MaxInputLength = 4
        Me.Slow.Name = "Slow"
        Me.Slow.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Slow.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Slow.Width = 40
        '
        'Comment
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Comment.DefaultCellStyle = DataGridViewCellStyle2
        Me.Comment.HeaderText = "Comment"
        Me.Comment.MaxInputLength = 1024
        Me.Comment.MinimumWidth = 100
        Me.Comment.Name = "Comment"
        Me.Comment.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Comment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Comment.Width = 160
        '
        'Dummy
        '
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.AppWorkspace
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.AppWorkspace
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.AppWorkspace
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.Dummy.DefaultCellStyle = DataGridViewCellStyle15
        Me.Dummy.HeaderText = ""
        Me.Dummy.MaxInputLength = 2
        Me.Dummy.Name = "Dummy"
        Me.Dummy.ReadOnly = True
        Me.Dummy.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Dummy.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PingParamListBase
        '
        Me.PingParamListBase.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PingParamListBase.Enabled = False
        Me.PingParamListBase.Location = New System.Drawing.Point(2, 4)
        Me.PingParamListBase.Multiline = True
        Me.PingParamListBase.Name = "PingParamListBase"
        Me.PingParamListBase.Size = New System.Drawing.Size(768, 273)
        Me.PingParamListBase.TabIndex = 6
        '
        'TabGraph
        '
        Me.TabGraph.Controls.Add(Me.Label1)
        Me.TabGraph.Location = New System.Drawing.Point(4, 21)
        Me.TabGraph.Name = "TabGraph"
        Me.TabGraph.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGraph.Size = New System.Drawing.Size(774, 281)
        Me.TabGraph.TabIndex = 1
        Me.TabGraph.Text = "Ping結果 グラフ"
        Me.TabGraph.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(320, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "まだできてません"
        '
        'TabLog
        '
        Me.TabLog.Controls.Add(Me.PingResultLog)
        Me.TabLog.Controls.Add(Me.PingResultLogBase)
        Me.TabLog.Location = New System.Drawing.Point(4, 21)
        Me.TabLog.Name = "TabLog"
        Me.TabLog.Padding = New System.Windows.Forms.Padding(3)
        Me.TabLog.Size = New System.Drawing.Size(774, 281)
        Me.TabLog.TabIndex = 2
        Me.TabLog.Text = "Ping結果 ログ"
        Me.TabLog.UseVisualStyleBackColor = True
        '
        'PingResultLog
        '
        Me.PingResultLog.AllowUserToAddRows = False
        Me.PingResultLog.AllowUserToDeleteRows = False
        Me.PingResultLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PingResultLog.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PingResultLog.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.PingResultLog.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.PingResultLog.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Ch, Me.Number, Me.Result, Me.PingSendClock, Me.DestinationName, Me.DestinationIP, Me.Status, Me.ReplyIP, Me.RoundTrip, Me.ReplySize, Me.ReplyTTL, Me.ReplyDelay, Me.CommentR, Me.DummyR})
        Me.PingResultLog.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.PingResultLog.GridColor = System.Drawing.SystemColors.AppWorkspace
        Me.PingResultLog.Location = New System.Drawing.Point(2, 4)
        Me.PingResultLog.Name = "PingResultLog"
        Me.PingResultLog.ReadOnly = True
        Me.PingResultLog.RowHeadersWidth = 20
        Me.PingResultLog.RowTemplate.Height = 21
        Me.PingResultLog.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.PingResultLog.Size = New System.Drawing.Size(767, 272)
        Me.PingResultLog.TabIndex = 2
        '
        'Ch
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Ch.DefaultCellStyle = DataGridViewCellStyle11
        Me.Ch.HeaderText = "Ch"
        Me.Ch.MaxInputLength = 2
        Me.Ch.Name = "Ch"
        Me.Ch.ReadOnly = True
        Me.Ch.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Ch.Width = 25
        '
        'Number
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Number.DefaultCellStyle = DataGridViewCellStyle5
        Me.Number.HeaderText = "Number"
        Me.Number.MaxInputLength = 9
        Me.Number.Name = "Number"
        Me.Number.ReadOnly = True
        Me.Number.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Number.Width = 65
        '
        'Result
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Result.DefaultCellStyle = DataGridViewCellStyle14
        Me.Result.HeaderText = "Result"
        Me.Result.MaxInputLength = 5
        Me.Result.Name = "Result"
        Me.Result.ReadOnly = True
        Me.Result.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Result.Width = 50
        '
        'PingSendClock
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.PingSendClock.DefaultCellStyle = DataGridViewCellStyle18
        Me.PingSendClock.HeaderText = "PingSend Clock"
        Me.PingSendClock.MaxInputLength = 25
        Me.PingSendClock.Name = "PingSendClock"
        Me.PingSendClock.ReadOnly = True
        Me.PingSendClock.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PingSendClock.Width = 140
        '
        'DestinationName
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.DestinationName.DefaultCellStyle = DataGridViewCellStyle6
        Me.DestinationName.HeaderText = "DestinationName"
        Me.DestinationName.Name = "DestinationName"
        Me.DestinationName.ReadOnly = True
        Me.DestinationName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DestinationIP
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.DestinationIP.DefaultCellStyle = DataGridViewCellStyle19
        Me.DestinationIP.HeaderText = "Destination IP"
        Me.DestinationIP.Name = "DestinationIP"
        Me.DestinationIP.ReadOnly = True
        Me.DestinationIP.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DestinationIP.Width = 90
        '
        'Status
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Status.DefaultCellStyle = DataGridViewCellStyle13
        Me.Status.HeaderText = "Status"
        Me.Status.MaxInputLength = 100
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Status.Width = 80
        '
        'ReplyIP
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.ReplyIP.DefaultCellStyle = DataGridViewCellStyle20
        Me.ReplyIP.HeaderText = "Reply IP"
        Me.ReplyIP.Name = "ReplyIP"
        Me.ReplyIP.ReadOnly = True
        Me.ReplyIP.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ReplyIP.Width = 90
        '
        'RoundTrip
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.RoundTrip.DefaultCellStyle = DataGridViewCellStyle12
        Me.RoundTrip.HeaderText = "RoundTrip(mS)"
        Me.RoundTrip.MaxInputLength = 5
        Me.RoundTrip.Name = "RoundTrip"
        Me.RoundTrip.ReadOnly = True
        Me.RoundTrip.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RoundTrip.Width = 90
        '
        'ReplySize
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ReplySize.DefaultCellStyle = DataGridViewCellStyle21
        Me.ReplySize.HeaderText = "ReplySize"
        Me.ReplySize.MaxInputLength = 5
        Me.ReplySize.Name = "ReplySize"
        Me.ReplySize.ReadOnly = True
        Me.ReplySize.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ReplySize.Width = 70
        '
        'ReplyTTL
        '
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ReplyTTL.DefaultCellStyle = DataGridViewCellStyle24
        Me.ReplyTTL.HeaderText = "ReplyTTL"
        Me.ReplyTTL.MaxInputLength = 3
        Me.ReplyTTL.Name = "ReplyTTL"
        Me.ReplyTTL.ReadOnly = True
        Me.ReplyTTL.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ReplyTTL.Width = 60
        '
        'ReplyDelay
        '
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ReplyDelay.DefaultCellStyle = DataGridViewCellStyle25
        Me.ReplyDelay.HeaderText = "ReplyDelay"
        Me.ReplyDelay.Name = "ReplyDelay"
        Me.ReplyDelay.ReadOnly = True
        Me.ReplyDelay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ReplyDelay.Width = 70
        '
        'CommentR
        '
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.CommentR.DefaultCellStyle = DataGridViewCellStyle26
        Me.CommentR.HeaderText = "Comment"
        Me.CommentR.Name = "CommentR"
        Me.CommentR.ReadOnly = True
        Me.CommentR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CommentR.Width = 160
        '
        'DummyR
        '
        DataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.AppWorkspace
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.AppWorkspace
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.SystemColors.AppWorkspace
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.DummyR.DefaultCellStyle = DataGridViewCellStyle27
        Me.DummyR.HeaderText = ""
        Me.DummyR.MaxInputLength = 2
        Me.DummyR.Name = "DummyR"
        Me.DummyR.ReadOnly = True
        Me.DummyR.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DummyR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PingResultLogBase
        '
        Me.PingResultLogBase.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PingResultLogBase.Enabled = False
        Me.PingResultLogBase.Location = New System.Drawing.Point(2, 4)
        Me.PingResultLogBase.Multiline = True
        Me.PingResultLogBase.Name = "PingResultLogBase"
        Me.PingResultLogBase.Size = New System.Drawing.Size(768, 273)
        Me.PingResultLogBase.TabIndex = 3
        '
        'chkRealTimeGraph
        '
        Me.chkRealTimeGraph.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkRealTimeGraph.AutoSize = True
        Me.chkRealTimeGraph.Location = New System.Drawing.Point(12, 346)
        Me.chkRealTimeGraph.Name = "chkRealTimeGraph"
        Me.chkRealTimeGraph.Size = New System.Drawing.Size(104, 28)
        Me.chkRealTimeGraph.TabIndex = 19
        Me.chkRealTimeGraph.Text = "Ping結果グラフを" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "リアルタイム表示"
        Me.chkRealTimeGraph.UseVisualStyleBackColor = True
        '
        'chkRealTimeLog
        '
        Me.chkRealTimeLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkRealTimeLog.AutoSize = True
        Me.chkRealTimeLog.Checked = True
        Me.chkRealTimeLog.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRealTimeLog.Location = New System.Drawing.Point(12, 384)
        Me.chkRealTimeLog.Name = "chkRealTimeLog"
        Me.chkRealTimeLog.Size = New System.Drawing.Size(101, 28)
        Me.chkRealTimeLog.TabIndex = 20
        Me.chkRealTimeLog.Text = "Ping結果ログを" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "リアルタイム表示"
        Me.chkRealTimeLog.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 424)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(792, 22)
        Me.StatusStrip1.TabIndex = 21
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(117, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'EllaTia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 446)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.chkRealTimeLog)
        Me.Controls.Add(Me.chkRealTimeGraph)
        Me.Controls.Add(Me.TabBase)
        Me.Controls.Add(Me.cmdTest)
        Me.Controls.Add(Me.cmdStop)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.cmdReady)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximumSize = New System.Drawing.Size(4800, 3600)
        Me.MinimumSize = New System.Drawing.Size(360, 300)
        Me.Name = "EllaTia"
        Me.Text = "EllaTia"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabBase.ResumeLayout(False)
        Me.TabList.ResumeLayout(False)
        Me.TabList.PerformLayout()
        CType(Me.PingParamList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabGraph.ResumeLayout(False)
        Me.TabGraph.PerformLayout()
        Me.TabLog.ResumeLayout(False)
        Me.TabLog.PerformLayout()
        CType(Me.PingResultLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
