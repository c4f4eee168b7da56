<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SystemMaintenance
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SystemMaintenance))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.BtnClose = New System.Windows.Forms.Button
        Me.BtnDel = New System.Windows.Forms.Button
        Me.BtnUpdate = New System.Windows.Forms.Button
        Me.BtnNew = New System.Windows.Forms.Button
        Me.LabelMode = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextPlnaName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextPostNo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextAbbress1 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextAddress2 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextTel = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TextFax = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CheckEditOK = New System.Windows.Forms.CheckBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.TextTimer3 = New System.Windows.Forms.TextBox
        Me.TextTimer2 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.tabform = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.BtnTstInMail = New System.Windows.Forms.Button
        Me.TextMailInBody = New System.Windows.Forms.TextBox
        Me.TextMailInSubject = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.BtnTstOutMail = New System.Windows.Forms.Button
        Me.TextMailOutBody = New System.Windows.Forms.TextBox
        Me.TextMailOutSubject = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.BtnTstCorrectionMail = New System.Windows.Forms.Button
        Me.TextMailCorrectionBody = New System.Windows.Forms.TextBox
        Me.TextMailCorrectionSubject = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.BtnTstContactMail = New System.Windows.Forms.Button
        Me.TextMailContactBody = New System.Windows.Forms.TextBox
        Me.TextMailContactSubject = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.BtnTstRegistMail = New System.Windows.Forms.Button
        Me.TextMailRegistBody = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.TextMailRegistSubject = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.CheckMailAddName = New System.Windows.Forms.CheckBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.PanelColor = New System.Windows.Forms.Panel
        Me.CheckCardReader = New System.Windows.Forms.CheckBox
        Me.TextMailInUser = New System.Windows.Forms.TextBox
        Me.TextMailInPassword = New System.Windows.Forms.TextBox
        Me.TextMailInPort = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextMailInHost = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextMailInAddress = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tabform.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.BtnClose)
        Me.Panel1.Controls.Add(Me.BtnDel)
        Me.Panel1.Controls.Add(Me.BtnUpdate)
        Me.Panel1.Controls.Add(Me.BtnNew)
        Me.Panel1.Location = New System.Drawing.Point(0, 588)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1107, 66)
        Me.Panel1.TabIndex = 31
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClose.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.Location = New System.Drawing.Point(697, 11)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(106, 42)
        Me.BtnClose.TabIndex = 33
        Me.BtnClose.TabStop = False
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = False
        '
        'BtnDel
        '
        Me.BtnDel.BackColor = System.Drawing.SystemColors.Control
        Me.BtnDel.Enabled = False
        Me.BtnDel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnDel.ForeColor = System.Drawing.Color.Red
        Me.BtnDel.Location = New System.Drawing.Point(431, 11)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(106, 42)
        Me.BtnDel.TabIndex = 32
        Me.BtnDel.TabStop = False
        Me.BtnDel.Text = "削除"
        Me.BtnDel.UseVisualStyleBackColor = False
        '
        'BtnUpdate
        '
        Me.BtnUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.BtnUpdate.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnUpdate.ForeColor = System.Drawing.Color.Navy
        Me.BtnUpdate.Location = New System.Drawing.Point(566, 11)
        Me.BtnUpdate.Name = "BtnUpdate"
        Me.BtnUpdate.Size = New System.Drawing.Size(106, 42)
        Me.BtnUpdate.TabIndex = 30
        Me.BtnUpdate.TabStop = False
        Me.BtnUpdate.Text = "登録"
        Me.BtnUpdate.UseVisualStyleBackColor = False
        '
        'BtnNew
        '
        Me.BtnNew.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNew.Enabled = False
        Me.BtnNew.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNew.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnNew.Location = New System.Drawing.Point(303, 11)
        Me.BtnNew.Name = "BtnNew"
        Me.BtnNew.Size = New System.Drawing.Size(106, 42)
        Me.BtnNew.TabIndex = 31
        Me.BtnNew.TabStop = False
        Me.BtnNew.Text = "新規"
        Me.BtnNew.UseVisualStyleBackColor = False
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
        Me.LabelMode.TabIndex = 32
        Me.LabelMode.Text = "登録"
        Me.LabelMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(100, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(1007, 40)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "　塾・教室マスタ保守"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextPlnaName
        '
        Me.TextPlnaName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextPlnaName.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextPlnaName.Location = New System.Drawing.Point(160, 76)
        Me.TextPlnaName.MaxLength = 20
        Me.TextPlnaName.Name = "TextPlnaName"
        Me.TextPlnaName.Size = New System.Drawing.Size(375, 26)
        Me.TextPlnaName.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(60, 118)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 19)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "郵便番号"
        '
        'TextPostNo
        '
        Me.TextPostNo.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextPostNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextPostNo.Location = New System.Drawing.Point(160, 111)
        Me.TextPostNo.MaxLength = 8
        Me.TextPostNo.Name = "TextPostNo"
        Me.TextPostNo.Size = New System.Drawing.Size(93, 26)
        Me.TextPostNo.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(60, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 19)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "塾教室名"
        '
        'TextAbbress1
        '
        Me.TextAbbress1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextAbbress1.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextAbbress1.Location = New System.Drawing.Point(160, 146)
        Me.TextAbbress1.MaxLength = 20
        Me.TextAbbress1.Name = "TextAbbress1"
        Me.TextAbbress1.Size = New System.Drawing.Size(375, 26)
        Me.TextAbbress1.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(60, 153)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 19)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "住所１"
        '
        'TextAddress2
        '
        Me.TextAddress2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextAddress2.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextAddress2.Location = New System.Drawing.Point(160, 181)
        Me.TextAddress2.MaxLength = 20
        Me.TextAddress2.Name = "TextAddress2"
        Me.TextAddress2.Size = New System.Drawing.Size(375, 26)
        Me.TextAddress2.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(60, 188)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 19)
        Me.Label11.TabIndex = 37
        Me.Label11.Text = "住所２"
        '
        'TextTel
        '
        Me.TextTel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextTel.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextTel.Location = New System.Drawing.Point(160, 216)
        Me.TextTel.MaxLength = 13
        Me.TextTel.Name = "TextTel"
        Me.TextTel.Size = New System.Drawing.Size(140, 26)
        Me.TextTel.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(60, 223)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 19)
        Me.Label12.TabIndex = 39
        Me.Label12.Text = "TEL"
        '
        'TextFax
        '
        Me.TextFax.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextFax.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextFax.Location = New System.Drawing.Point(400, 216)
        Me.TextFax.MaxLength = 12
        Me.TextFax.Name = "TextFax"
        Me.TextFax.Size = New System.Drawing.Size(27, 26)
        Me.TextFax.TabIndex = 5
        Me.TextFax.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(343, 219)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(42, 19)
        Me.Label13.TabIndex = 41
        Me.Label13.Text = "FAX"
        Me.Label13.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckEditOK)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.TextTimer3)
        Me.GroupBox3.Controls.Add(Me.TextTimer2)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(64, 439)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(471, 120)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "カード読み込み時間設定"
        '
        'CheckEditOK
        '
        Me.CheckEditOK.AutoSize = True
        Me.CheckEditOK.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckEditOK.ForeColor = System.Drawing.Color.DimGray
        Me.CheckEditOK.Location = New System.Drawing.Point(360, 76)
        Me.CheckEditOK.Name = "CheckEditOK"
        Me.CheckEditOK.Size = New System.Drawing.Size(91, 20)
        Me.CheckEditOK.TabIndex = 47
        Me.CheckEditOK.Text = "編集許可"
        Me.CheckEditOK.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(315, 76)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(24, 16)
        Me.Label18.TabIndex = 7
        Me.Label18.Text = "秒"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(315, 40)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(24, 16)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "秒"
        '
        'TextTimer3
        '
        Me.TextTimer3.Enabled = False
        Me.TextTimer3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextTimer3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextTimer3.Location = New System.Drawing.Point(245, 70)
        Me.TextTimer3.MaxLength = 4
        Me.TextTimer3.Name = "TextTimer3"
        Me.TextTimer3.Size = New System.Drawing.Size(64, 26)
        Me.TextTimer3.TabIndex = 1
        Me.TextTimer3.Text = "600"
        Me.TextTimer3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextTimer2
        '
        Me.TextTimer2.Enabled = False
        Me.TextTimer2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextTimer2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextTimer2.Location = New System.Drawing.Point(245, 35)
        Me.TextTimer2.MaxLength = 2
        Me.TextTimer2.Name = "TextTimer2"
        Me.TextTimer2.Size = New System.Drawing.Size(64, 26)
        Me.TextTimer2.TabIndex = 0
        Me.TextTimer2.Text = "1"
        Me.TextTimer2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(40, 75)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(172, 16)
        Me.Label19.TabIndex = 5
        Me.Label19.Text = "同一カード許可間隔時間"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(40, 40)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(168, 16)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "カード読み込み間隔時間"
        '
        'tabform
        '
        Me.tabform.Controls.Add(Me.TabPage1)
        Me.tabform.Controls.Add(Me.TabPage2)
        Me.tabform.Controls.Add(Me.TabPage3)
        Me.tabform.Controls.Add(Me.TabPage4)
        Me.tabform.Controls.Add(Me.TabPage5)
        Me.tabform.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tabform.Location = New System.Drawing.Point(588, 73)
        Me.tabform.Name = "tabform"
        Me.tabform.SelectedIndex = 0
        Me.tabform.Size = New System.Drawing.Size(475, 233)
        Me.tabform.TabIndex = 5
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Info
        Me.TabPage1.Controls.Add(Me.BtnTstInMail)
        Me.TabPage1.Controls.Add(Me.TextMailInBody)
        Me.TabPage1.Controls.Add(Me.TextMailInSubject)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.Label22)
        Me.TabPage1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 29)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(467, 200)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "入室メール"
        '
        'BtnTstInMail
        '
        Me.BtnTstInMail.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTstInMail.Location = New System.Drawing.Point(180, 150)
        Me.BtnTstInMail.Name = "BtnTstInMail"
        Me.BtnTstInMail.Size = New System.Drawing.Size(160, 34)
        Me.BtnTstInMail.TabIndex = 60
        Me.BtnTstInMail.TabStop = False
        Me.BtnTstInMail.Tag = "件名、本文など送信メールの確認が出来ます。"
        Me.BtnTstInMail.Text = "テスト入室メール"
        Me.BtnTstInMail.UseVisualStyleBackColor = True
        '
        'TextMailInBody
        '
        Me.TextMailInBody.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailInBody.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextMailInBody.Location = New System.Drawing.Point(80, 48)
        Me.TextMailInBody.MaxLength = 100
        Me.TextMailInBody.Multiline = True
        Me.TextMailInBody.Name = "TextMailInBody"
        Me.TextMailInBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextMailInBody.Size = New System.Drawing.Size(356, 84)
        Me.TextMailInBody.TabIndex = 1
        '
        'TextMailInSubject
        '
        Me.TextMailInSubject.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailInSubject.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextMailInSubject.Location = New System.Drawing.Point(80, 15)
        Me.TextMailInSubject.MaxLength = 50
        Me.TextMailInSubject.Name = "TextMailInSubject"
        Me.TextMailInSubject.Size = New System.Drawing.Size(356, 26)
        Me.TextMailInSubject.TabIndex = 0
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.Location = New System.Drawing.Point(29, 53)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(40, 16)
        Me.Label21.TabIndex = 9
        Me.Label21.Text = "本文"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Location = New System.Drawing.Point(29, 20)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 16)
        Me.Label22.TabIndex = 8
        Me.Label22.Text = "件名"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Info
        Me.TabPage2.Controls.Add(Me.BtnTstOutMail)
        Me.TabPage2.Controls.Add(Me.TextMailOutBody)
        Me.TabPage2.Controls.Add(Me.TextMailOutSubject)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Location = New System.Drawing.Point(4, 29)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(467, 200)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "退室メール"
        '
        'BtnTstOutMail
        '
        Me.BtnTstOutMail.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTstOutMail.Location = New System.Drawing.Point(180, 150)
        Me.BtnTstOutMail.Name = "BtnTstOutMail"
        Me.BtnTstOutMail.Size = New System.Drawing.Size(160, 34)
        Me.BtnTstOutMail.TabIndex = 61
        Me.BtnTstOutMail.TabStop = False
        Me.BtnTstOutMail.Tag = "件名、本文など送信メールの確認が出来ます。"
        Me.BtnTstOutMail.Text = "テスト退室メール"
        Me.BtnTstOutMail.UseVisualStyleBackColor = True
        '
        'TextMailOutBody
        '
        Me.TextMailOutBody.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailOutBody.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextMailOutBody.Location = New System.Drawing.Point(80, 48)
        Me.TextMailOutBody.MaxLength = 100
        Me.TextMailOutBody.Multiline = True
        Me.TextMailOutBody.Name = "TextMailOutBody"
        Me.TextMailOutBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextMailOutBody.Size = New System.Drawing.Size(356, 84)
        Me.TextMailOutBody.TabIndex = 1
        '
        'TextMailOutSubject
        '
        Me.TextMailOutSubject.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailOutSubject.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextMailOutSubject.Location = New System.Drawing.Point(80, 15)
        Me.TextMailOutSubject.MaxLength = 50
        Me.TextMailOutSubject.Name = "TextMailOutSubject"
        Me.TextMailOutSubject.Size = New System.Drawing.Size(356, 26)
        Me.TextMailOutSubject.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(29, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 16)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "本文"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(29, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "件名"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Info
        Me.TabPage3.Controls.Add(Me.BtnTstCorrectionMail)
        Me.TabPage3.Controls.Add(Me.TextMailCorrectionBody)
        Me.TabPage3.Controls.Add(Me.TextMailCorrectionSubject)
        Me.TabPage3.Controls.Add(Me.Label30)
        Me.TabPage3.Controls.Add(Me.Label31)
        Me.TabPage3.Location = New System.Drawing.Point(4, 29)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(467, 200)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "訂正メール"
        '
        'BtnTstCorrectionMail
        '
        Me.BtnTstCorrectionMail.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTstCorrectionMail.Location = New System.Drawing.Point(180, 150)
        Me.BtnTstCorrectionMail.Name = "BtnTstCorrectionMail"
        Me.BtnTstCorrectionMail.Size = New System.Drawing.Size(160, 34)
        Me.BtnTstCorrectionMail.TabIndex = 61
        Me.BtnTstCorrectionMail.TabStop = False
        Me.BtnTstCorrectionMail.Tag = "件名、本文など送信メールの確認が出来ます。"
        Me.BtnTstCorrectionMail.Text = "テスト訂正メール"
        Me.BtnTstCorrectionMail.UseVisualStyleBackColor = True
        '
        'TextMailCorrectionBody
        '
        Me.TextMailCorrectionBody.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailCorrectionBody.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextMailCorrectionBody.Location = New System.Drawing.Point(80, 48)
        Me.TextMailCorrectionBody.MaxLength = 100
        Me.TextMailCorrectionBody.Multiline = True
        Me.TextMailCorrectionBody.Name = "TextMailCorrectionBody"
        Me.TextMailCorrectionBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextMailCorrectionBody.Size = New System.Drawing.Size(356, 84)
        Me.TextMailCorrectionBody.TabIndex = 1
        '
        'TextMailCorrectionSubject
        '
        Me.TextMailCorrectionSubject.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailCorrectionSubject.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextMailCorrectionSubject.Location = New System.Drawing.Point(80, 15)
        Me.TextMailCorrectionSubject.MaxLength = 50
        Me.TextMailCorrectionSubject.Name = "TextMailCorrectionSubject"
        Me.TextMailCorrectionSubject.Size = New System.Drawing.Size(356, 26)
        Me.TextMailCorrectionSubject.TabIndex = 0
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label30.Location = New System.Drawing.Point(29, 53)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(40, 16)
        Me.Label30.TabIndex = 51
        Me.Label30.Text = "本文"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label31.Location = New System.Drawing.Point(29, 20)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(40, 16)
        Me.Label31.TabIndex = 50
        Me.Label31.Text = "件名"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Info
        Me.TabPage4.Controls.Add(Me.BtnTstContactMail)
        Me.TabPage4.Controls.Add(Me.TextMailContactBody)
        Me.TabPage4.Controls.Add(Me.TextMailContactSubject)
        Me.TabPage4.Controls.Add(Me.Label33)
        Me.TabPage4.Controls.Add(Me.Label34)
        Me.TabPage4.Location = New System.Drawing.Point(4, 29)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(467, 200)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "連絡メール"
        '
        'BtnTstContactMail
        '
        Me.BtnTstContactMail.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTstContactMail.Location = New System.Drawing.Point(180, 150)
        Me.BtnTstContactMail.Name = "BtnTstContactMail"
        Me.BtnTstContactMail.Size = New System.Drawing.Size(160, 34)
        Me.BtnTstContactMail.TabIndex = 61
        Me.BtnTstContactMail.TabStop = False
        Me.BtnTstContactMail.Tag = "件名、本文など送信メールの確認が出来ます。"
        Me.BtnTstContactMail.Text = "テスト連絡メール"
        Me.BtnTstContactMail.UseVisualStyleBackColor = True
        '
        'TextMailContactBody
        '
        Me.TextMailContactBody.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailContactBody.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextMailContactBody.Location = New System.Drawing.Point(80, 48)
        Me.TextMailContactBody.MaxLength = 180
        Me.TextMailContactBody.Multiline = True
        Me.TextMailContactBody.Name = "TextMailContactBody"
        Me.TextMailContactBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextMailContactBody.Size = New System.Drawing.Size(356, 84)
        Me.TextMailContactBody.TabIndex = 1
        '
        'TextMailContactSubject
        '
        Me.TextMailContactSubject.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailContactSubject.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextMailContactSubject.Location = New System.Drawing.Point(80, 15)
        Me.TextMailContactSubject.MaxLength = 50
        Me.TextMailContactSubject.Name = "TextMailContactSubject"
        Me.TextMailContactSubject.Size = New System.Drawing.Size(356, 26)
        Me.TextMailContactSubject.TabIndex = 0
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label33.Location = New System.Drawing.Point(29, 53)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(40, 16)
        Me.Label33.TabIndex = 51
        Me.Label33.Text = "本文"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label34.Location = New System.Drawing.Point(29, 20)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(40, 16)
        Me.Label34.TabIndex = 50
        Me.Label34.Text = "件名"
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Info
        Me.TabPage5.Controls.Add(Me.BtnTstRegistMail)
        Me.TabPage5.Controls.Add(Me.TextMailRegistBody)
        Me.TabPage5.Controls.Add(Me.Label51)
        Me.TabPage5.Controls.Add(Me.TextMailRegistSubject)
        Me.TabPage5.Controls.Add(Me.Label53)
        Me.TabPage5.Location = New System.Drawing.Point(4, 29)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(467, 200)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "登録完了"
        '
        'BtnTstRegistMail
        '
        Me.BtnTstRegistMail.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTstRegistMail.Location = New System.Drawing.Point(180, 150)
        Me.BtnTstRegistMail.Name = "BtnTstRegistMail"
        Me.BtnTstRegistMail.Size = New System.Drawing.Size(160, 34)
        Me.BtnTstRegistMail.TabIndex = 62
        Me.BtnTstRegistMail.TabStop = False
        Me.BtnTstRegistMail.Tag = "件名、本文など送信メールの確認が出来ます。"
        Me.BtnTstRegistMail.Text = "テスト登録メール"
        Me.BtnTstRegistMail.UseVisualStyleBackColor = True
        '
        'TextMailRegistBody
        '
        Me.TextMailRegistBody.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailRegistBody.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextMailRegistBody.Location = New System.Drawing.Point(80, 48)
        Me.TextMailRegistBody.MaxLength = 100
        Me.TextMailRegistBody.Multiline = True
        Me.TextMailRegistBody.Name = "TextMailRegistBody"
        Me.TextMailRegistBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextMailRegistBody.Size = New System.Drawing.Size(356, 84)
        Me.TextMailRegistBody.TabIndex = 1
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label51.Location = New System.Drawing.Point(29, 53)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(40, 16)
        Me.Label51.TabIndex = 61
        Me.Label51.Text = "本文"
        '
        'TextMailRegistSubject
        '
        Me.TextMailRegistSubject.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailRegistSubject.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextMailRegistSubject.Location = New System.Drawing.Point(80, 15)
        Me.TextMailRegistSubject.MaxLength = 50
        Me.TextMailRegistSubject.Name = "TextMailRegistSubject"
        Me.TextMailRegistSubject.Size = New System.Drawing.Size(356, 26)
        Me.TextMailRegistSubject.TabIndex = 0
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label53.Location = New System.Drawing.Point(29, 20)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(40, 16)
        Me.Label53.TabIndex = 60
        Me.Label53.Text = "件名"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextBox1.Location = New System.Drawing.Point(80, 147)
        Me.TextBox1.MaxLength = 30
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(356, 26)
        Me.TextBox1.TabIndex = 2
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.Location = New System.Drawing.Point(13, 150)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(56, 16)
        Me.Label23.TabIndex = 44
        Me.Label23.Text = "アドレス"
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox2.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextBox2.Location = New System.Drawing.Point(80, 48)
        Me.TextBox2.MaxLength = 80
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(356, 84)
        Me.TextBox2.TabIndex = 1
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox3.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextBox3.Location = New System.Drawing.Point(80, 15)
        Me.TextBox3.MaxLength = 50
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(356, 26)
        Me.TextBox3.TabIndex = 0
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(29, 53)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 16)
        Me.Label24.TabIndex = 9
        Me.Label24.Text = "本文"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label25.Location = New System.Drawing.Point(29, 20)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(40, 16)
        Me.Label25.TabIndex = 8
        Me.Label25.Text = "件名"
        '
        'TextBox4
        '
        Me.TextBox4.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextBox4.Location = New System.Drawing.Point(80, 147)
        Me.TextBox4.MaxLength = 30
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(356, 26)
        Me.TextBox4.TabIndex = 2
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label26.Location = New System.Drawing.Point(13, 150)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(56, 16)
        Me.Label26.TabIndex = 44
        Me.Label26.Text = "アドレス"
        '
        'TextBox5
        '
        Me.TextBox5.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox5.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextBox5.Location = New System.Drawing.Point(80, 48)
        Me.TextBox5.MaxLength = 80
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(356, 84)
        Me.TextBox5.TabIndex = 1
        '
        'TextBox6
        '
        Me.TextBox6.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox6.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextBox6.Location = New System.Drawing.Point(80, 15)
        Me.TextBox6.MaxLength = 50
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(356, 26)
        Me.TextBox6.TabIndex = 0
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.Location = New System.Drawing.Point(29, 53)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(40, 16)
        Me.Label27.TabIndex = 9
        Me.Label27.Text = "本文"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label28.Location = New System.Drawing.Point(29, 20)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(40, 16)
        Me.Label28.TabIndex = 8
        Me.Label28.Text = "件名"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label46)
        Me.GroupBox6.Controls.Add(Me.CheckMailAddName)
        Me.GroupBox6.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(64, 315)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(471, 109)
        Me.GroupBox6.TabIndex = 48
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "名前の差し込み"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Gray
        Me.Label46.Location = New System.Drawing.Point(58, 61)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(357, 32)
        Me.Label46.TabIndex = 49
        Me.Label46.Text = "チェックを入れることで、各配信メール本文に入退室者の" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "名前を入れることが出来ます。"
        '
        'CheckMailAddName
        '
        Me.CheckMailAddName.AutoSize = True
        Me.CheckMailAddName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckMailAddName.Location = New System.Drawing.Point(43, 32)
        Me.CheckMailAddName.Name = "CheckMailAddName"
        Me.CheckMailAddName.Size = New System.Drawing.Size(320, 23)
        Me.CheckMailAddName.TabIndex = 48
        Me.CheckMailAddName.Text = "メール本文に入退室者の名前を入れる"
        Me.CheckMailAddName.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label54.Location = New System.Drawing.Point(360, 267)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(145, 19)
        Me.Label54.TabIndex = 50
        Me.Label54.Text = "メイン画面背景色"
        '
        'PanelColor
        '
        Me.PanelColor.BackColor = System.Drawing.SystemColors.Info
        Me.PanelColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelColor.Location = New System.Drawing.Point(507, 264)
        Me.PanelColor.Name = "PanelColor"
        Me.PanelColor.Size = New System.Drawing.Size(28, 28)
        Me.PanelColor.TabIndex = 51
        '
        'CheckCardReader
        '
        Me.CheckCardReader.AutoSize = True
        Me.CheckCardReader.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckCardReader.Location = New System.Drawing.Point(110, 267)
        Me.CheckCardReader.Name = "CheckCardReader"
        Me.CheckCardReader.Size = New System.Drawing.Size(211, 23)
        Me.CheckCardReader.TabIndex = 54
        Me.CheckCardReader.Text = "カードリーダーを使用する"
        Me.CheckCardReader.UseVisualStyleBackColor = True
        '
        'TextMailInUser
        '
        Me.TextMailInUser.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailInUser.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextMailInUser.Location = New System.Drawing.Point(135, 110)
        Me.TextMailInUser.MaxLength = 50
        Me.TextMailInUser.Name = "TextMailInUser"
        Me.TextMailInUser.Size = New System.Drawing.Size(305, 26)
        Me.TextMailInUser.TabIndex = 2
        '
        'TextMailInPassword
        '
        Me.TextMailInPassword.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailInPassword.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextMailInPassword.Location = New System.Drawing.Point(135, 145)
        Me.TextMailInPassword.MaxLength = 50
        Me.TextMailInPassword.Name = "TextMailInPassword"
        Me.TextMailInPassword.Size = New System.Drawing.Size(303, 26)
        Me.TextMailInPassword.TabIndex = 3
        '
        'TextMailInPort
        '
        Me.TextMailInPort.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailInPort.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextMailInPort.Location = New System.Drawing.Point(135, 75)
        Me.TextMailInPort.MaxLength = 50
        Me.TextMailInPort.Name = "TextMailInPort"
        Me.TextMailInPort.Size = New System.Drawing.Size(46, 26)
        Me.TextMailInPort.TabIndex = 1
        Me.TextMailInPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(603, 333)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "アドレス"
        '
        'TextMailInHost
        '
        Me.TextMailInHost.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailInHost.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextMailInHost.Location = New System.Drawing.Point(135, 40)
        Me.TextMailInHost.MaxLength = 50
        Me.TextMailInHost.Name = "TextMailInHost"
        Me.TextMailInHost.Size = New System.Drawing.Size(303, 26)
        Me.TextMailInHost.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(40, 155)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "パスワード"
        '
        'TextMailInAddress
        '
        Me.TextMailInAddress.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailInAddress.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextMailInAddress.Location = New System.Drawing.Point(672, 328)
        Me.TextMailInAddress.MaxLength = 30
        Me.TextMailInAddress.Name = "TextMailInAddress"
        Me.TextMailInAddress.Size = New System.Drawing.Size(354, 26)
        Me.TextMailInAddress.TabIndex = 57
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextMailInPassword)
        Me.GroupBox1.Controls.Add(Me.TextMailInUser)
        Me.GroupBox1.Controls.Add(Me.TextMailInPort)
        Me.GroupBox1.Controls.Add(Me.TextMailInHost)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(588, 370)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(471, 189)
        Me.GroupBox1.TabIndex = 59
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "送信サーバー情報"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label35.Location = New System.Drawing.Point(40, 115)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(60, 16)
        Me.Label35.TabIndex = 6
        Me.Label35.Text = "ユーザー"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label36.Location = New System.Drawing.Point(40, 80)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(77, 16)
        Me.Label36.TabIndex = 5
        Me.Label36.Text = "送信ポート"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label37.Location = New System.Drawing.Point(40, 45)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(93, 16)
        Me.Label37.TabIndex = 4
        Me.Label37.Text = "送信サーバー"
        '
        'SystemMaintenance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(1105, 654)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CheckCardReader)
        Me.Controls.Add(Me.PanelColor)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.TextMailInAddress)
        Me.Controls.Add(Me.tabform)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.TextFax)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TextTel)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TextAddress2)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TextAbbress1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LabelMode)
        Me.Controls.Add(Me.TextPostNo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextPlnaName)
        Me.Controls.Add(Me.Label10)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SystemMaintenance"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "塾・教室マスタ保守"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.tabform.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents BtnUpdate As System.Windows.Forms.Button
    Friend WithEvents BtnNew As System.Windows.Forms.Button
    Friend WithEvents LabelMode As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextPlnaName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextPostNo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextAbbress1 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextTel As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextFax As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TextTimer3 As System.Windows.Forms.TextBox
    Friend WithEvents TextTimer2 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents tabform As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TextMailInBody As System.Windows.Forms.TextBox
    Friend WithEvents TextMailInSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TextMailOutBody As System.Windows.Forms.TextBox
    Friend WithEvents TextMailOutSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CheckEditOK As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextMailCorrectionBody As System.Windows.Forms.TextBox
    Friend WithEvents TextMailCorrectionSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextMailContactBody As System.Windows.Forms.TextBox
    Friend WithEvents TextMailContactSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents CheckMailAddName As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TextMailRegistBody As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents TextMailRegistSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents PanelColor As System.Windows.Forms.Panel
    Friend WithEvents CheckCardReader As System.Windows.Forms.CheckBox
    Friend WithEvents BtnTstInMail As System.Windows.Forms.Button
    Friend WithEvents TextMailInUser As System.Windows.Forms.TextBox
    Friend WithEvents TextMailInPassword As System.Windows.Forms.TextBox
    Friend WithEvents TextMailInPort As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextMailInHost As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextMailInAddress As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents BtnTstOutMail As System.Windows.Forms.Button
    Friend WithEvents BtnTstCorrectionMail As System.Windows.Forms.Button
    Friend WithEvents BtnTstContactMail As System.Windows.Forms.Button
    Friend WithEvents BtnTstRegistMail As System.Windows.Forms.Button
End Class
