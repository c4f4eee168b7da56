<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NoticeMailSend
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NoticeMailSend))
        Me.TextMailBody = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextMailSubject = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LabelMode = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnDel = New System.Windows.Forms.Button()
        Me.BtnSend = New System.Windows.Forms.Button()
        Me.BtnTest = New System.Windows.Forms.Button()
        Me.GroupAll = New System.Windows.Forms.GroupBox()
        Me.RadioMail1 = New System.Windows.Forms.RadioButton()
        Me.RadioAllMail = New System.Windows.Forms.RadioButton()
        Me.BtnTstInMail = New System.Windows.Forms.Button()
        Me.ComboAddress = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckMailAddName = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.GroupAll.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextMailBody
        '
        Me.TextMailBody.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailBody.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextMailBody.Location = New System.Drawing.Point(142, 311)
        Me.TextMailBody.MaxLength = 200
        Me.TextMailBody.Multiline = True
        Me.TextMailBody.Name = "TextMailBody"
        Me.TextMailBody.Size = New System.Drawing.Size(356, 194)
        Me.TextMailBody.TabIndex = 3
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.Location = New System.Drawing.Point(91, 305)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(40, 16)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "本文"
        '
        'TextMailSubject
        '
        Me.TextMailSubject.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMailSubject.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextMailSubject.Location = New System.Drawing.Point(149, 230)
        Me.TextMailSubject.MaxLength = 50
        Me.TextMailSubject.Name = "TextMailSubject"
        Me.TextMailSubject.Size = New System.Drawing.Size(356, 26)
        Me.TextMailSubject.TabIndex = 2
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Location = New System.Drawing.Point(98, 235)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 16)
        Me.Label22.TabIndex = 13
        Me.Label22.Text = "件名"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(100, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(492, 40)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "　お知らせメール配信"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.LabelMode.TabIndex = 25
        Me.LabelMode.Text = "配信"
        Me.LabelMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.BtnClose)
        Me.Panel1.Controls.Add(Me.BtnDel)
        Me.Panel1.Controls.Add(Me.BtnSend)
        Me.Panel1.Controls.Add(Me.BtnTest)
        Me.Panel1.Location = New System.Drawing.Point(0, 586)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(592, 66)
        Me.Panel1.TabIndex = 27
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClose.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.Location = New System.Drawing.Point(439, 13)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(106, 42)
        Me.BtnClose.TabIndex = 10
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = False
        '
        'BtnDel
        '
        Me.BtnDel.BackColor = System.Drawing.SystemColors.Control
        Me.BtnDel.Enabled = False
        Me.BtnDel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnDel.ForeColor = System.Drawing.Color.Red
        Me.BtnDel.Location = New System.Drawing.Point(173, 13)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(106, 42)
        Me.BtnDel.TabIndex = 11
        Me.BtnDel.Text = "削除"
        Me.BtnDel.UseVisualStyleBackColor = False
        '
        'BtnSend
        '
        Me.BtnSend.BackColor = System.Drawing.SystemColors.Control
        Me.BtnSend.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSend.ForeColor = System.Drawing.Color.Navy
        Me.BtnSend.Location = New System.Drawing.Point(308, 13)
        Me.BtnSend.Name = "BtnSend"
        Me.BtnSend.Size = New System.Drawing.Size(106, 42)
        Me.BtnSend.TabIndex = 2
        Me.BtnSend.Text = "配信"
        Me.BtnSend.UseVisualStyleBackColor = False
        '
        'BtnTest
        '
        Me.BtnTest.BackColor = System.Drawing.SystemColors.Control
        Me.BtnTest.Enabled = False
        Me.BtnTest.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTest.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnTest.Location = New System.Drawing.Point(45, 13)
        Me.BtnTest.Name = "BtnTest"
        Me.BtnTest.Size = New System.Drawing.Size(106, 42)
        Me.BtnTest.TabIndex = 9
        Me.BtnTest.Text = "新規"
        Me.BtnTest.UseVisualStyleBackColor = False
        '
        'GroupAll
        '
        Me.GroupAll.Controls.Add(Me.RadioMail1)
        Me.GroupAll.Controls.Add(Me.RadioAllMail)
        Me.GroupAll.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupAll.Location = New System.Drawing.Point(94, 134)
        Me.GroupAll.Name = "GroupAll"
        Me.GroupAll.Size = New System.Drawing.Size(411, 74)
        Me.GroupAll.TabIndex = 1
        Me.GroupAll.TabStop = False
        Me.GroupAll.Text = "複数アドレス登録のご家庭の方、"
        '
        'RadioMail1
        '
        Me.RadioMail1.AutoSize = True
        Me.RadioMail1.Location = New System.Drawing.Point(232, 35)
        Me.RadioMail1.Name = "RadioMail1"
        Me.RadioMail1.Size = New System.Drawing.Size(132, 20)
        Me.RadioMail1.TabIndex = 1
        Me.RadioMail1.Text = "代表のアドレスへ"
        Me.RadioMail1.UseVisualStyleBackColor = True
        '
        'RadioAllMail
        '
        Me.RadioAllMail.AutoSize = True
        Me.RadioAllMail.Checked = True
        Me.RadioAllMail.Location = New System.Drawing.Point(66, 35)
        Me.RadioAllMail.Name = "RadioAllMail"
        Me.RadioAllMail.Size = New System.Drawing.Size(132, 20)
        Me.RadioAllMail.TabIndex = 0
        Me.RadioAllMail.TabStop = True
        Me.RadioAllMail.Text = "全員のアドレスへ"
        Me.RadioAllMail.UseVisualStyleBackColor = True
        '
        'BtnTstInMail
        '
        Me.BtnTstInMail.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTstInMail.Location = New System.Drawing.Point(210, 526)
        Me.BtnTstInMail.Name = "BtnTstInMail"
        Me.BtnTstInMail.Size = New System.Drawing.Size(160, 34)
        Me.BtnTstInMail.TabIndex = 44
        Me.BtnTstInMail.Tag = "件名、本文など送信メールの確認が出来ます。"
        Me.BtnTstInMail.Text = "テスト連絡メール"
        Me.BtnTstInMail.UseVisualStyleBackColor = True
        '
        'ComboAddress
        '
        Me.ComboAddress.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboAddress.FormattingEnabled = True
        Me.ComboAddress.Location = New System.Drawing.Point(142, 85)
        Me.ComboAddress.Name = "ComboAddress"
        Me.ComboAddress.Size = New System.Drawing.Size(356, 27)
        Me.ComboAddress.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(43, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "配信先対象"
        '
        'CheckMailAddName
        '
        Me.CheckMailAddName.AutoSize = True
        Me.CheckMailAddName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckMailAddName.Location = New System.Drawing.Point(147, 279)
        Me.CheckMailAddName.Name = "CheckMailAddName"
        Me.CheckMailAddName.Size = New System.Drawing.Size(228, 23)
        Me.CheckMailAddName.TabIndex = 50
        Me.CheckMailAddName.Text = "メール本文に名前を入れる"
        Me.CheckMailAddName.UseVisualStyleBackColor = True
        '
        'NoticeMailSend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(591, 652)
        Me.Controls.Add(Me.CheckMailAddName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboAddress)
        Me.Controls.Add(Me.BtnTstInMail)
        Me.Controls.Add(Me.GroupAll)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.LabelMode)
        Me.Controls.Add(Me.TextMailSubject)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.TextMailBody)
        Me.Controls.Add(Me.Label21)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NoticeMailSend"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "お知らせメール配信"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.GroupAll.ResumeLayout(False)
        Me.GroupAll.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextMailBody As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextMailSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LabelMode As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents BtnSend As System.Windows.Forms.Button
    Friend WithEvents BtnTest As System.Windows.Forms.Button
    Friend WithEvents GroupAll As System.Windows.Forms.GroupBox
    Friend WithEvents RadioAllMail As System.Windows.Forms.RadioButton
    Friend WithEvents RadioMail1 As System.Windows.Forms.RadioButton
    Friend WithEvents BtnTstInMail As System.Windows.Forms.Button
    Friend WithEvents ComboAddress As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckMailAddName As System.Windows.Forms.CheckBox
End Class
