<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.終了XToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.システム運用指示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.運転開始ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.運転停止ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.メール配信指示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.メール開始ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.メール停止ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.お知らせメールIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.入退室訂正メールToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ICカード保守ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ICカード保守CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ICカード一覧LToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.カード管理ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.塾教室マスタToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.入退室初期化IToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.購入手続きOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ユーザーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.問い合せToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.LabelName = New System.Windows.Forms.Label()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.LabelReaderIff = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelInCnt = New System.Windows.Forms.Label()
        Me.LabelOutCnt = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LabelInOutRoom = New System.Windows.Forms.Label()
        Me.LabelPlnaName = New System.Windows.Forms.Label()
        Me.LabelDriving = New System.Windows.Forms.Label()
        Me.PanelInfo = New System.Windows.Forms.Panel()
        Me.LabelInfo = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.BtnStart = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.名前ラベル整列 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.あんしんメール配信 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LabelReder = New System.Windows.Forms.Label()
        Me.LabelInternet = New System.Windows.Forms.Label()
        Me.LabelRederOK = New System.Windows.Forms.Label()
        Me.LabelInternetOK = New System.Windows.Forms.Label()
        Me.PictureDriving = New System.Windows.Forms.PictureBox()
        Me.入退室リストMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.PictureDriving, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ファイルFToolStripMenuItem, Me.システム運用指示ToolStripMenuItem, Me.メール配信指示ToolStripMenuItem, Me.お知らせメールIToolStripMenuItem, Me.入退室訂正メールToolStripMenuItem, Me.ICカード保守ToolStripMenuItem, Me.カード管理ToolStripMenuItem, Me.ヘルプToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1274, 26)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(12, 22)
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.入退室リストMenuItem, Me.ToolStripSeparator4, Me.終了XToolStripMenuItem1})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(85, 22)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        '終了XToolStripMenuItem1
        '
        Me.終了XToolStripMenuItem1.Name = "終了XToolStripMenuItem1"
        Me.終了XToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.終了XToolStripMenuItem1.Text = "終了(&X)"
        '
        'システム運用指示ToolStripMenuItem
        '
        Me.システム運用指示ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.運転開始ToolStripMenuItem, Me.運転停止ToolStripMenuItem})
        Me.システム運用指示ToolStripMenuItem.Name = "システム運用指示ToolStripMenuItem"
        Me.システム運用指示ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.システム運用指示ToolStripMenuItem.Text = "システム運用指示(&S)"
        '
        '運転開始ToolStripMenuItem
        '
        Me.運転開始ToolStripMenuItem.Name = "運転開始ToolStripMenuItem"
        Me.運転開始ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.運転開始ToolStripMenuItem.Text = "システム運転開始(&S)"
        '
        '運転停止ToolStripMenuItem
        '
        Me.運転停止ToolStripMenuItem.Name = "運転停止ToolStripMenuItem"
        Me.運転停止ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.運転停止ToolStripMenuItem.Text = "システム運転停止(&P)"
        '
        'メール配信指示ToolStripMenuItem
        '
        Me.メール配信指示ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.メール開始ToolStripMenuItem, Me.メール停止ToolStripMenuItem})
        Me.メール配信指示ToolStripMenuItem.Name = "メール配信指示ToolStripMenuItem"
        Me.メール配信指示ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.メール配信指示ToolStripMenuItem.Text = "入退室メール配信指示(&M)"
        '
        'メール開始ToolStripMenuItem
        '
        Me.メール開始ToolStripMenuItem.Name = "メール開始ToolStripMenuItem"
        Me.メール開始ToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.メール開始ToolStripMenuItem.Text = "入退室メール配信開始(&K)"
        '
        'メール停止ToolStripMenuItem
        '
        Me.メール停止ToolStripMenuItem.Name = "メール停止ToolStripMenuItem"
        Me.メール停止ToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.メール停止ToolStripMenuItem.Text = "入退室メール配信停止(&T)"
        '
        'お知らせメールIToolStripMenuItem
        '
        Me.お知らせメールIToolStripMenuItem.Name = "お知らせメールIToolStripMenuItem"
        Me.お知らせメールIToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.お知らせメールIToolStripMenuItem.Text = "お知らせメール(&O)"
        '
        '入退室訂正メールToolStripMenuItem
        '
        Me.入退室訂正メールToolStripMenuItem.Name = "入退室訂正メールToolStripMenuItem"
        Me.入退室訂正メールToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.入退室訂正メールToolStripMenuItem.Text = "入退室訂正メール(&T)"
        '
        'ICカード保守ToolStripMenuItem
        '
        Me.ICカード保守ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ICカード保守CToolStripMenuItem, Me.ICカード一覧LToolStripMenuItem})
        Me.ICカード保守ToolStripMenuItem.Name = "ICカード保守ToolStripMenuItem"
        Me.ICカード保守ToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.ICカード保守ToolStripMenuItem.Text = "生徒マスタ保守(&I)"
        '
        'ICカード保守CToolStripMenuItem
        '
        Me.ICカード保守CToolStripMenuItem.Name = "ICカード保守CToolStripMenuItem"
        Me.ICカード保守CToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.ICカード保守CToolStripMenuItem.Text = "生徒マスタ保守(&C)"
        '
        'ICカード一覧LToolStripMenuItem
        '
        Me.ICカード一覧LToolStripMenuItem.Name = "ICカード一覧LToolStripMenuItem"
        Me.ICカード一覧LToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.ICカード一覧LToolStripMenuItem.Text = "生徒マスタ一覧(&L)"
        '
        'カード管理ToolStripMenuItem
        '
        Me.カード管理ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.塾教室マスタToolStripMenuItem, Me.ToolStripSeparator3, Me.入退室初期化IToolStripMenuItem1})
        Me.カード管理ToolStripMenuItem.Name = "カード管理ToolStripMenuItem"
        Me.カード管理ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.カード管理ToolStripMenuItem.Text = "システム保守(&M)"
        '
        '塾教室マスタToolStripMenuItem
        '
        Me.塾教室マスタToolStripMenuItem.Name = "塾教室マスタToolStripMenuItem"
        Me.塾教室マスタToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.塾教室マスタToolStripMenuItem.Text = "塾・教室マスタ保守(&M)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(201, 6)
        '
        '入退室初期化IToolStripMenuItem1
        '
        Me.入退室初期化IToolStripMenuItem1.Name = "入退室初期化IToolStripMenuItem1"
        Me.入退室初期化IToolStripMenuItem1.Size = New System.Drawing.Size(204, 22)
        Me.入退室初期化IToolStripMenuItem1.Text = "入退室初期化(&I)"
        '
        'ヘルプToolStripMenuItem
        '
        Me.ヘルプToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ヘルプToolStripMenuItem2, Me.ToolStripSeparator1, Me.購入手続きOToolStripMenuItem, Me.ユーザーToolStripMenuItem, Me.ToolStripSeparator2, Me.問い合せToolStripMenuItem2})
        Me.ヘルプToolStripMenuItem.Name = "ヘルプToolStripMenuItem"
        Me.ヘルプToolStripMenuItem.Size = New System.Drawing.Size(75, 22)
        Me.ヘルプToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'ヘルプToolStripMenuItem2
        '
        Me.ヘルプToolStripMenuItem2.Name = "ヘルプToolStripMenuItem2"
        Me.ヘルプToolStripMenuItem2.Size = New System.Drawing.Size(166, 22)
        Me.ヘルプToolStripMenuItem2.Text = "ヘルプ(&H)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(163, 6)
        '
        '購入手続きOToolStripMenuItem
        '
        Me.購入手続きOToolStripMenuItem.Name = "購入手続きOToolStripMenuItem"
        Me.購入手続きOToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.購入手続きOToolStripMenuItem.Text = "購入手続き(&O)"
        '
        'ユーザーToolStripMenuItem
        '
        Me.ユーザーToolStripMenuItem.Name = "ユーザーToolStripMenuItem"
        Me.ユーザーToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ユーザーToolStripMenuItem.Text = "ユーザー登録(&R)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(163, 6)
        '
        '問い合せToolStripMenuItem2
        '
        Me.問い合せToolStripMenuItem2.Name = "問い合せToolStripMenuItem2"
        Me.問い合せToolStripMenuItem2.Size = New System.Drawing.Size(166, 22)
        Me.問い合せToolStripMenuItem2.Text = "お問い合せ(&Q)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.RoyalBlue
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.AliceBlue
        Me.Label1.Location = New System.Drawing.Point(23, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(248, 66)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "00:00:00"
        '
        'LabelName
        '
        Me.LabelName.BackColor = System.Drawing.SystemColors.Info
        Me.LabelName.Font = New System.Drawing.Font("MS UI Gothic", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelName.ForeColor = System.Drawing.Color.Black
        Me.LabelName.Location = New System.Drawing.Point(497, 213)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(556, 64)
        Me.LabelName.TabIndex = 3
        Me.LabelName.Text = "名前"
        Me.LabelName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelReaderIff
        '
        Me.LabelReaderIff.Font = New System.Drawing.Font("MS UI Gothic", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelReaderIff.ForeColor = System.Drawing.Color.Red
        Me.LabelReaderIff.Location = New System.Drawing.Point(359, 138)
        Me.LabelReaderIff.Name = "LabelReaderIff"
        Me.LabelReaderIff.Size = New System.Drawing.Size(574, 48)
        Me.LabelReaderIff.TabIndex = 4
        Me.LabelReaderIff.Text = "システム停止中"
        Me.LabelReaderIff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(112, 127)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 24)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "入室"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(112, 170)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 24)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "退室"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(225, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 24)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "名"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(225, 170)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 24)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "名"
        '
        'LabelInCnt
        '
        Me.LabelInCnt.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelInCnt.ForeColor = System.Drawing.Color.Black
        Me.LabelInCnt.Location = New System.Drawing.Point(172, 127)
        Me.LabelInCnt.Name = "LabelInCnt"
        Me.LabelInCnt.Size = New System.Drawing.Size(57, 24)
        Me.LabelInCnt.TabIndex = 9
        Me.LabelInCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelOutCnt
        '
        Me.LabelOutCnt.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelOutCnt.ForeColor = System.Drawing.Color.Black
        Me.LabelOutCnt.Location = New System.Drawing.Point(168, 170)
        Me.LabelOutCnt.Name = "LabelOutCnt"
        Me.LabelOutCnt.Size = New System.Drawing.Size(61, 24)
        Me.LabelOutCnt.TabIndex = 10
        Me.LabelOutCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(100, 122)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(170, 38)
        Me.Panel1.TabIndex = 11
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(100, 165)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(170, 38)
        Me.Panel2.TabIndex = 12
        '
        'LabelInOutRoom
        '
        Me.LabelInOutRoom.BackColor = System.Drawing.SystemColors.Info
        Me.LabelInOutRoom.Font = New System.Drawing.Font("MS UI Gothic", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelInOutRoom.ForeColor = System.Drawing.Color.Black
        Me.LabelInOutRoom.Location = New System.Drawing.Point(296, 213)
        Me.LabelInOutRoom.Name = "LabelInOutRoom"
        Me.LabelInOutRoom.Size = New System.Drawing.Size(171, 64)
        Me.LabelInOutRoom.TabIndex = 13
        Me.LabelInOutRoom.Text = "入室"
        Me.LabelInOutRoom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelPlnaName
        '
        Me.LabelPlnaName.BackColor = System.Drawing.SystemColors.Info
        Me.LabelPlnaName.Font = New System.Drawing.Font("ＤＦＧ中太丸ゴシック体", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelPlnaName.ForeColor = System.Drawing.Color.Black
        Me.LabelPlnaName.Location = New System.Drawing.Point(534, 59)
        Me.LabelPlnaName.Name = "LabelPlnaName"
        Me.LabelPlnaName.Size = New System.Drawing.Size(685, 52)
        Me.LabelPlnaName.TabIndex = 14
        Me.LabelPlnaName.Text = "事業所名"
        Me.LabelPlnaName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelDriving
        '
        Me.LabelDriving.AutoSize = True
        Me.LabelDriving.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelDriving.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelDriving.Location = New System.Drawing.Point(26, 121)
        Me.LabelDriving.Name = "LabelDriving"
        Me.LabelDriving.Size = New System.Drawing.Size(69, 19)
        Me.LabelDriving.TabIndex = 15
        Me.LabelDriving.Text = "運転中"
        Me.LabelDriving.Visible = False
        '
        'PanelInfo
        '
        Me.PanelInfo.BackColor = System.Drawing.SystemColors.Info
        Me.PanelInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelInfo.Location = New System.Drawing.Point(23, 287)
        Me.PanelInfo.Name = "PanelInfo"
        Me.PanelInfo.Size = New System.Drawing.Size(1178, 389)
        Me.PanelInfo.TabIndex = 17
        '
        'LabelInfo
        '
        Me.LabelInfo.BackColor = System.Drawing.SystemColors.Info
        Me.LabelInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelInfo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelInfo.Location = New System.Drawing.Point(180, 245)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.Size = New System.Drawing.Size(110, 35)
        Me.LabelInfo.TabIndex = 0
        Me.LabelInfo.Text = "天地　真理"
        Me.LabelInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelInfo.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Gold
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.Location = New System.Drawing.Point(35, 251)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 30)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "入室"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(103, 251)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 30)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "退室"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnStart
        '
        Me.BtnStart.Font = New System.Drawing.Font("MS UI Gothic", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnStart.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnStart.Location = New System.Drawing.Point(307, 206)
        Me.BtnStart.Name = "BtnStart"
        Me.BtnStart.Size = New System.Drawing.Size(710, 75)
        Me.BtnStart.TabIndex = 1
        Me.BtnStart.Text = "システム開始"
        Me.BtnStart.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.名前ラベル整列})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(153, 26)
        '
        '名前ラベル整列
        '
        Me.名前ラベル整列.Name = "名前ラベル整列"
        Me.名前ラベル整列.ShowShortcutKeys = False
        Me.名前ラベル整列.Size = New System.Drawing.Size(152, 22)
        Me.名前ラベル整列.Text = "名前ラベル整列"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.あんしんメール配信})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(185, 26)
        '
        'あんしんメール配信
        '
        Me.あんしんメール配信.Name = "あんしんメール配信"
        Me.あんしんメール配信.Size = New System.Drawing.Size(184, 22)
        Me.あんしんメール配信.Text = "あんしんメール配信"
        '
        'LabelReder
        '
        Me.LabelReder.BackColor = System.Drawing.SystemColors.Info
        Me.LabelReder.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelReder.ForeColor = System.Drawing.Color.Black
        Me.LabelReder.Location = New System.Drawing.Point(277, 88)
        Me.LabelReder.Name = "LabelReder"
        Me.LabelReder.Size = New System.Drawing.Size(109, 21)
        Me.LabelReder.TabIndex = 20
        Me.LabelReder.Text = "カードリーダー："
        Me.LabelReder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelInternet
        '
        Me.LabelInternet.BackColor = System.Drawing.SystemColors.Info
        Me.LabelInternet.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelInternet.ForeColor = System.Drawing.Color.Black
        Me.LabelInternet.Location = New System.Drawing.Point(278, 61)
        Me.LabelInternet.Name = "LabelInternet"
        Me.LabelInternet.Size = New System.Drawing.Size(108, 21)
        Me.LabelInternet.TabIndex = 21
        Me.LabelInternet.Text = "インターネット：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LabelInternet.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelRederOK
        '
        Me.LabelRederOK.BackColor = System.Drawing.SystemColors.Info
        Me.LabelRederOK.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelRederOK.ForeColor = System.Drawing.Color.Black
        Me.LabelRederOK.Location = New System.Drawing.Point(372, 88)
        Me.LabelRederOK.Name = "LabelRederOK"
        Me.LabelRederOK.Size = New System.Drawing.Size(49, 21)
        Me.LabelRederOK.TabIndex = 22
        Me.LabelRederOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelInternetOK
        '
        Me.LabelInternetOK.BackColor = System.Drawing.SystemColors.Info
        Me.LabelInternetOK.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelInternetOK.ForeColor = System.Drawing.Color.Black
        Me.LabelInternetOK.Location = New System.Drawing.Point(372, 61)
        Me.LabelInternetOK.Name = "LabelInternetOK"
        Me.LabelInternetOK.Size = New System.Drawing.Size(49, 21)
        Me.LabelInternetOK.TabIndex = 23
        Me.LabelInternetOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureDriving
        '
        Me.PictureDriving.Image = My.Resources.Resources.a_ilst015
        Me.PictureDriving.Location = New System.Drawing.Point(28, 143)
        Me.PictureDriving.Name = "PictureDriving"
        Me.PictureDriving.Size = New System.Drawing.Size(64, 66)
        Me.PictureDriving.TabIndex = 16
        Me.PictureDriving.TabStop = False
        Me.PictureDriving.Visible = False
        '
        '入退室リストMenuItem
        '
        Me.入退室リストMenuItem.Name = "入退室リストMenuItem"
        Me.入退室リストMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.入退室リストMenuItem.Text = "入退室リスト"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(149, 6)
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(1274, 692)
        Me.Controls.Add(Me.LabelInternetOK)
        Me.Controls.Add(Me.LabelRederOK)
        Me.Controls.Add(Me.LabelInternet)
        Me.Controls.Add(Me.LabelReder)
        Me.Controls.Add(Me.BtnStart)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LabelInfo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.PictureDriving)
        Me.Controls.Add(Me.LabelDriving)
        Me.Controls.Add(Me.LabelPlnaName)
        Me.Controls.Add(Me.LabelInOutRoom)
        Me.Controls.Add(Me.LabelOutCnt)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LabelInCnt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LabelReaderIff)
        Me.Controls.Add(Me.LabelName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.PanelInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me.PictureDriving, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了XToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents カード管理ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents LabelReaderIff As System.Windows.Forms.Label
    Friend WithEvents 塾教室マスタToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 入退室初期化IToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabelInCnt As System.Windows.Forms.Label
    Friend WithEvents LabelOutCnt As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LabelInOutRoom As System.Windows.Forms.Label
    Friend WithEvents LabelPlnaName As System.Windows.Forms.Label
    Friend WithEvents LabelDriving As System.Windows.Forms.Label
    Friend WithEvents PictureDriving As System.Windows.Forms.PictureBox
    Friend WithEvents システム運用指示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents メール配信指示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents お知らせメールIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 入退室訂正メールToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 運転開始ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 運転停止ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents メール開始ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents メール停止ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ICカード保守ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ICカード保守CToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ICカード一覧LToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelInfo As System.Windows.Forms.Panel
    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents BtnStart As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents 名前ラベル整列 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents あんしんメール配信 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelReder As System.Windows.Forms.Label
    Friend WithEvents LabelInternet As System.Windows.Forms.Label
    Friend WithEvents LabelRederOK As System.Windows.Forms.Label
    Friend WithEvents LabelInternetOK As System.Windows.Forms.Label
    Friend WithEvents ヘルプToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 購入手続きOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ユーザーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 問い合せToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 入退室リストMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator

End Class
