<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CardMaintenance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CardMaintenance))
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextCardNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.BtnNew = New System.Windows.Forms.Button
        Me.BtnUpdate = New System.Windows.Forms.Button
        Me.BtnDel = New System.Windows.Forms.Button
        Me.BtnClose = New System.Windows.Forms.Button
        Me.TextName = New System.Windows.Forms.TextBox
        Me.TextMail1 = New System.Windows.Forms.TextBox
        Me.TextMail2 = New System.Windows.Forms.TextBox
        Me.TextMail3 = New System.Windows.Forms.TextBox
        Me.TextMail4 = New System.Windows.Forms.TextBox
        Me.TextMail5 = New System.Windows.Forms.TextBox
        Me.TextMail6 = New System.Windows.Forms.TextBox
        Me.BtnCardRead = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CheckNoticeMailSend6 = New System.Windows.Forms.CheckBox
        Me.CheckInOutMailSend6 = New System.Windows.Forms.CheckBox
        Me.CheckNoticeMailSend5 = New System.Windows.Forms.CheckBox
        Me.CheckInOutMailSend5 = New System.Windows.Forms.CheckBox
        Me.CheckNoticeMailSend4 = New System.Windows.Forms.CheckBox
        Me.CheckInOutMailSend4 = New System.Windows.Forms.CheckBox
        Me.CheckNoticeMailSend3 = New System.Windows.Forms.CheckBox
        Me.CheckInOutMailSend3 = New System.Windows.Forms.CheckBox
        Me.CheckNoticeMailSend2 = New System.Windows.Forms.CheckBox
        Me.CheckInOutMailSend2 = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.CheckNoticeMailSend1 = New System.Windows.Forms.CheckBox
        Me.CheckInOutMailSend1 = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LabelMode = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextCardID = New System.Windows.Forms.TextBox
        Me.TextList = New System.Windows.Forms.TextBox
        Me.BtnMail = New System.Windows.Forms.Button
        Me.TextGyoNo = New System.Windows.Forms.TextBox
        Me.TextCardIDsv = New System.Windows.Forms.TextBox
        Me.btnList = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(88, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "生徒No"
        '
        'TextCardNo
        '
        Me.TextCardNo.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextCardNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextCardNo.Location = New System.Drawing.Point(160, 92)
        Me.TextCardNo.MaxLength = 4
        Me.TextCardNo.Name = "TextCardNo"
        Me.TextCardNo.Size = New System.Drawing.Size(50, 26)
        Me.TextCardNo.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(107, 135)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 19)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "名前"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(182, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "メールアドレス"
        '
        'BtnNew
        '
        Me.BtnNew.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNew.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNew.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnNew.Location = New System.Drawing.Point(85, 13)
        Me.BtnNew.Name = "BtnNew"
        Me.BtnNew.Size = New System.Drawing.Size(106, 42)
        Me.BtnNew.TabIndex = 9
        Me.BtnNew.Text = "新規"
        Me.BtnNew.UseVisualStyleBackColor = False
        '
        'BtnUpdate
        '
        Me.BtnUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.BtnUpdate.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnUpdate.ForeColor = System.Drawing.Color.Navy
        Me.BtnUpdate.Location = New System.Drawing.Point(348, 13)
        Me.BtnUpdate.Name = "BtnUpdate"
        Me.BtnUpdate.Size = New System.Drawing.Size(106, 42)
        Me.BtnUpdate.TabIndex = 9
        Me.BtnUpdate.Text = "登録"
        Me.BtnUpdate.UseVisualStyleBackColor = False
        '
        'BtnDel
        '
        Me.BtnDel.BackColor = System.Drawing.SystemColors.Control
        Me.BtnDel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnDel.ForeColor = System.Drawing.Color.Red
        Me.BtnDel.Location = New System.Drawing.Point(213, 13)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(106, 42)
        Me.BtnDel.TabIndex = 11
        Me.BtnDel.Text = "削除"
        Me.BtnDel.UseVisualStyleBackColor = False
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClose.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.Location = New System.Drawing.Point(479, 13)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(106, 42)
        Me.BtnClose.TabIndex = 10
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = False
        '
        'TextName
        '
        Me.TextName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextName.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextName.Location = New System.Drawing.Point(160, 132)
        Me.TextName.MaxLength = 12
        Me.TextName.Name = "TextName"
        Me.TextName.Size = New System.Drawing.Size(187, 26)
        Me.TextName.TabIndex = 2
        '
        'TextMail1
        '
        Me.TextMail1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMail1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextMail1.Location = New System.Drawing.Point(185, 84)
        Me.TextMail1.MaxLength = 50
        Me.TextMail1.Name = "TextMail1"
        Me.TextMail1.Size = New System.Drawing.Size(356, 26)
        Me.TextMail1.TabIndex = 3
        '
        'TextMail2
        '
        Me.TextMail2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMail2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextMail2.Location = New System.Drawing.Point(185, 124)
        Me.TextMail2.MaxLength = 50
        Me.TextMail2.Name = "TextMail2"
        Me.TextMail2.Size = New System.Drawing.Size(356, 26)
        Me.TextMail2.TabIndex = 4
        '
        'TextMail3
        '
        Me.TextMail3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMail3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextMail3.Location = New System.Drawing.Point(185, 164)
        Me.TextMail3.MaxLength = 50
        Me.TextMail3.Name = "TextMail3"
        Me.TextMail3.Size = New System.Drawing.Size(356, 26)
        Me.TextMail3.TabIndex = 5
        '
        'TextMail4
        '
        Me.TextMail4.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMail4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextMail4.Location = New System.Drawing.Point(185, 204)
        Me.TextMail4.MaxLength = 50
        Me.TextMail4.Name = "TextMail4"
        Me.TextMail4.Size = New System.Drawing.Size(356, 26)
        Me.TextMail4.TabIndex = 6
        '
        'TextMail5
        '
        Me.TextMail5.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMail5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextMail5.Location = New System.Drawing.Point(185, 244)
        Me.TextMail5.MaxLength = 50
        Me.TextMail5.Name = "TextMail5"
        Me.TextMail5.Size = New System.Drawing.Size(356, 26)
        Me.TextMail5.TabIndex = 7
        '
        'TextMail6
        '
        Me.TextMail6.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMail6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextMail6.Location = New System.Drawing.Point(185, 284)
        Me.TextMail6.MaxLength = 50
        Me.TextMail6.Name = "TextMail6"
        Me.TextMail6.Size = New System.Drawing.Size(356, 26)
        Me.TextMail6.TabIndex = 8
        '
        'BtnCardRead
        '
        Me.BtnCardRead.BackColor = System.Drawing.Color.Coral
        Me.BtnCardRead.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCardRead.ForeColor = System.Drawing.Color.White
        Me.BtnCardRead.Location = New System.Drawing.Point(380, 83)
        Me.BtnCardRead.Name = "BtnCardRead"
        Me.BtnCardRead.Size = New System.Drawing.Size(176, 42)
        Me.BtnCardRead.TabIndex = 1
        Me.BtnCardRead.Text = "カード読み込み"
        Me.BtnCardRead.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckNoticeMailSend6)
        Me.GroupBox1.Controls.Add(Me.CheckInOutMailSend6)
        Me.GroupBox1.Controls.Add(Me.CheckNoticeMailSend5)
        Me.GroupBox1.Controls.Add(Me.CheckInOutMailSend5)
        Me.GroupBox1.Controls.Add(Me.CheckNoticeMailSend4)
        Me.GroupBox1.Controls.Add(Me.CheckInOutMailSend4)
        Me.GroupBox1.Controls.Add(Me.CheckNoticeMailSend3)
        Me.GroupBox1.Controls.Add(Me.CheckInOutMailSend3)
        Me.GroupBox1.Controls.Add(Me.CheckNoticeMailSend2)
        Me.GroupBox1.Controls.Add(Me.CheckInOutMailSend2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TextMail6)
        Me.GroupBox1.Controls.Add(Me.TextMail5)
        Me.GroupBox1.Controls.Add(Me.CheckNoticeMailSend1)
        Me.GroupBox1.Controls.Add(Me.TextMail4)
        Me.GroupBox1.Controls.Add(Me.CheckInOutMailSend1)
        Me.GroupBox1.Controls.Add(Me.TextMail3)
        Me.GroupBox1.Controls.Add(Me.TextMail2)
        Me.GroupBox1.Controls.Add(Me.TextMail1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(38, 180)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(585, 345)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "メールアドレス情報"
        '
        'CheckNoticeMailSend6
        '
        Me.CheckNoticeMailSend6.AutoSize = True
        Me.CheckNoticeMailSend6.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNoticeMailSend6.Location = New System.Drawing.Point(122, 290)
        Me.CheckNoticeMailSend6.Name = "CheckNoticeMailSend6"
        Me.CheckNoticeMailSend6.Size = New System.Drawing.Size(15, 14)
        Me.CheckNoticeMailSend6.TabIndex = 60
        Me.CheckNoticeMailSend6.UseVisualStyleBackColor = True
        '
        'CheckInOutMailSend6
        '
        Me.CheckInOutMailSend6.AutoSize = True
        Me.CheckInOutMailSend6.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckInOutMailSend6.Location = New System.Drawing.Point(48, 290)
        Me.CheckInOutMailSend6.Name = "CheckInOutMailSend6"
        Me.CheckInOutMailSend6.Size = New System.Drawing.Size(15, 14)
        Me.CheckInOutMailSend6.TabIndex = 59
        Me.CheckInOutMailSend6.UseVisualStyleBackColor = True
        '
        'CheckNoticeMailSend5
        '
        Me.CheckNoticeMailSend5.AutoSize = True
        Me.CheckNoticeMailSend5.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNoticeMailSend5.Location = New System.Drawing.Point(122, 250)
        Me.CheckNoticeMailSend5.Name = "CheckNoticeMailSend5"
        Me.CheckNoticeMailSend5.Size = New System.Drawing.Size(15, 14)
        Me.CheckNoticeMailSend5.TabIndex = 58
        Me.CheckNoticeMailSend5.UseVisualStyleBackColor = True
        '
        'CheckInOutMailSend5
        '
        Me.CheckInOutMailSend5.AutoSize = True
        Me.CheckInOutMailSend5.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckInOutMailSend5.Location = New System.Drawing.Point(48, 250)
        Me.CheckInOutMailSend5.Name = "CheckInOutMailSend5"
        Me.CheckInOutMailSend5.Size = New System.Drawing.Size(15, 14)
        Me.CheckInOutMailSend5.TabIndex = 57
        Me.CheckInOutMailSend5.UseVisualStyleBackColor = True
        '
        'CheckNoticeMailSend4
        '
        Me.CheckNoticeMailSend4.AutoSize = True
        Me.CheckNoticeMailSend4.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNoticeMailSend4.Location = New System.Drawing.Point(122, 210)
        Me.CheckNoticeMailSend4.Name = "CheckNoticeMailSend4"
        Me.CheckNoticeMailSend4.Size = New System.Drawing.Size(15, 14)
        Me.CheckNoticeMailSend4.TabIndex = 56
        Me.CheckNoticeMailSend4.UseVisualStyleBackColor = True
        '
        'CheckInOutMailSend4
        '
        Me.CheckInOutMailSend4.AutoSize = True
        Me.CheckInOutMailSend4.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckInOutMailSend4.Location = New System.Drawing.Point(48, 210)
        Me.CheckInOutMailSend4.Name = "CheckInOutMailSend4"
        Me.CheckInOutMailSend4.Size = New System.Drawing.Size(15, 14)
        Me.CheckInOutMailSend4.TabIndex = 55
        Me.CheckInOutMailSend4.UseVisualStyleBackColor = True
        '
        'CheckNoticeMailSend3
        '
        Me.CheckNoticeMailSend3.AutoSize = True
        Me.CheckNoticeMailSend3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNoticeMailSend3.Location = New System.Drawing.Point(122, 170)
        Me.CheckNoticeMailSend3.Name = "CheckNoticeMailSend3"
        Me.CheckNoticeMailSend3.Size = New System.Drawing.Size(15, 14)
        Me.CheckNoticeMailSend3.TabIndex = 54
        Me.CheckNoticeMailSend3.UseVisualStyleBackColor = True
        '
        'CheckInOutMailSend3
        '
        Me.CheckInOutMailSend3.AutoSize = True
        Me.CheckInOutMailSend3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckInOutMailSend3.Location = New System.Drawing.Point(48, 170)
        Me.CheckInOutMailSend3.Name = "CheckInOutMailSend3"
        Me.CheckInOutMailSend3.Size = New System.Drawing.Size(15, 14)
        Me.CheckInOutMailSend3.TabIndex = 53
        Me.CheckInOutMailSend3.UseVisualStyleBackColor = True
        '
        'CheckNoticeMailSend2
        '
        Me.CheckNoticeMailSend2.AutoSize = True
        Me.CheckNoticeMailSend2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNoticeMailSend2.Location = New System.Drawing.Point(122, 130)
        Me.CheckNoticeMailSend2.Name = "CheckNoticeMailSend2"
        Me.CheckNoticeMailSend2.Size = New System.Drawing.Size(15, 14)
        Me.CheckNoticeMailSend2.TabIndex = 52
        Me.CheckNoticeMailSend2.UseVisualStyleBackColor = True
        '
        'CheckInOutMailSend2
        '
        Me.CheckInOutMailSend2.AutoSize = True
        Me.CheckInOutMailSend2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckInOutMailSend2.Location = New System.Drawing.Point(48, 130)
        Me.CheckInOutMailSend2.Name = "CheckInOutMailSend2"
        Me.CheckInOutMailSend2.Size = New System.Drawing.Size(15, 14)
        Me.CheckInOutMailSend2.TabIndex = 51
        Me.CheckInOutMailSend2.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(102, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 16)
        Me.Label5.TabIndex = 50
        Me.Label5.Text = "お知らせ"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(28, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "入退室"
        '
        'CheckNoticeMailSend1
        '
        Me.CheckNoticeMailSend1.AutoSize = True
        Me.CheckNoticeMailSend1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNoticeMailSend1.Location = New System.Drawing.Point(122, 87)
        Me.CheckNoticeMailSend1.Name = "CheckNoticeMailSend1"
        Me.CheckNoticeMailSend1.Size = New System.Drawing.Size(15, 14)
        Me.CheckNoticeMailSend1.TabIndex = 48
        Me.CheckNoticeMailSend1.UseVisualStyleBackColor = True
        '
        'CheckInOutMailSend1
        '
        Me.CheckInOutMailSend1.AutoSize = True
        Me.CheckInOutMailSend1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckInOutMailSend1.Location = New System.Drawing.Point(48, 87)
        Me.CheckInOutMailSend1.Name = "CheckInOutMailSend1"
        Me.CheckInOutMailSend1.Size = New System.Drawing.Size(15, 14)
        Me.CheckInOutMailSend1.TabIndex = 47
        Me.CheckInOutMailSend1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.BtnClose)
        Me.Panel1.Controls.Add(Me.BtnDel)
        Me.Panel1.Controls.Add(Me.BtnUpdate)
        Me.Panel1.Controls.Add(Me.BtnNew)
        Me.Panel1.Location = New System.Drawing.Point(0, 601)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(663, 66)
        Me.Panel1.TabIndex = 22
        '
        'LabelMode
        '
        Me.LabelMode.BackColor = System.Drawing.Color.DarkBlue
        Me.LabelMode.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelMode.ForeColor = System.Drawing.Color.White
        Me.LabelMode.Location = New System.Drawing.Point(0, 0)
        Me.LabelMode.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelMode.Name = "LabelMode"
        Me.LabelMode.Size = New System.Drawing.Size(100, 40)
        Me.LabelMode.TabIndex = 23
        Me.LabelMode.Text = "登録"
        Me.LabelMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(100, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(563, 40)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "　生徒マスタ保守"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextCardID
        '
        Me.TextCardID.BackColor = System.Drawing.SystemColors.Info
        Me.TextCardID.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextCardID.Enabled = False
        Me.TextCardID.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextCardID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextCardID.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextCardID.Location = New System.Drawing.Point(378, 132)
        Me.TextCardID.MaxLength = 16
        Me.TextCardID.Name = "TextCardID"
        Me.TextCardID.Size = New System.Drawing.Size(176, 13)
        Me.TextCardID.TabIndex = 50
        Me.TextCardID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextList
        '
        Me.TextList.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextList.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextList.Location = New System.Drawing.Point(12, 55)
        Me.TextList.MaxLength = 16
        Me.TextList.Name = "TextList"
        Me.TextList.Size = New System.Drawing.Size(37, 26)
        Me.TextList.TabIndex = 51
        Me.TextList.Visible = False
        '
        'BtnMail
        '
        Me.BtnMail.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnMail.Location = New System.Drawing.Point(257, 546)
        Me.BtnMail.Name = "BtnMail"
        Me.BtnMail.Size = New System.Drawing.Size(160, 34)
        Me.BtnMail.TabIndex = 52
        Me.BtnMail.Tag = "件名、本文など送信メールの確認が出来ます。"
        Me.BtnMail.Text = "登録完了メール"
        Me.BtnMail.UseVisualStyleBackColor = True
        '
        'TextGyoNo
        '
        Me.TextGyoNo.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextGyoNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextGyoNo.Location = New System.Drawing.Point(63, 55)
        Me.TextGyoNo.MaxLength = 16
        Me.TextGyoNo.Name = "TextGyoNo"
        Me.TextGyoNo.Size = New System.Drawing.Size(37, 26)
        Me.TextGyoNo.TabIndex = 53
        Me.TextGyoNo.Visible = False
        '
        'TextCardIDsv
        '
        Me.TextCardIDsv.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextCardIDsv.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextCardIDsv.Location = New System.Drawing.Point(117, 55)
        Me.TextCardIDsv.MaxLength = 16
        Me.TextCardIDsv.Name = "TextCardIDsv"
        Me.TextCardIDsv.Size = New System.Drawing.Size(47, 26)
        Me.TextCardIDsv.TabIndex = 54
        Me.TextCardIDsv.Visible = False
        '
        'btnList
        '
        Me.btnList.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnList.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnList.Location = New System.Drawing.Point(211, 92)
        Me.btnList.Name = "btnList"
        Me.btnList.Size = New System.Drawing.Size(20, 26)
        Me.btnList.TabIndex = 55
        Me.btnList.Text = "▼"
        Me.btnList.UseVisualStyleBackColor = True
        '
        'CardMaintenance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(663, 668)
        Me.Controls.Add(Me.btnList)
        Me.Controls.Add(Me.TextCardIDsv)
        Me.Controls.Add(Me.TextGyoNo)
        Me.Controls.Add(Me.BtnMail)
        Me.Controls.Add(Me.TextList)
        Me.Controls.Add(Me.TextCardID)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.LabelMode)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtnCardRead)
        Me.Controls.Add(Me.TextName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextCardNo)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CardMaintenance"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "生徒マスタ保守"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextCardNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnNew As System.Windows.Forms.Button
    Friend WithEvents BtnUpdate As System.Windows.Forms.Button
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents TextName As System.Windows.Forms.TextBox
    Friend WithEvents TextMail1 As System.Windows.Forms.TextBox
    Friend WithEvents TextMail2 As System.Windows.Forms.TextBox
    Friend WithEvents TextMail3 As System.Windows.Forms.TextBox
    Friend WithEvents TextMail4 As System.Windows.Forms.TextBox
    Friend WithEvents TextMail5 As System.Windows.Forms.TextBox
    Friend WithEvents TextMail6 As System.Windows.Forms.TextBox
    Friend WithEvents BtnCardRead As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelMode As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CheckInOutMailSend1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckNoticeMailSend1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextCardID As System.Windows.Forms.TextBox
    Friend WithEvents TextList As System.Windows.Forms.TextBox
    Friend WithEvents CheckNoticeMailSend6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckInOutMailSend6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckNoticeMailSend5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckInOutMailSend5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckNoticeMailSend4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckInOutMailSend4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckNoticeMailSend3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckInOutMailSend3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckNoticeMailSend2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckInOutMailSend2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BtnMail As System.Windows.Forms.Button
    Friend WithEvents TextGyoNo As System.Windows.Forms.TextBox
    Friend WithEvents TextCardIDsv As System.Windows.Forms.TextBox
    Friend WithEvents btnList As System.Windows.Forms.Button
End Class
