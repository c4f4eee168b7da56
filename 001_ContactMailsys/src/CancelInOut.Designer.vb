<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CancelInOut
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CancelInOut))
        Me.TextCardID = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LabelMode = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnDel = New System.Windows.Forms.Button()
        Me.BtnUpdate = New System.Windows.Forms.Button()
        Me.BtnNew = New System.Windows.Forms.Button()
        Me.BtnCardRead = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextName = New System.Windows.Forms.TextBox()
        Me.TextCardNo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBoxIn = New System.Windows.Forms.GroupBox()
        Me.CheckInCorrection = New System.Windows.Forms.CheckBox()
        Me.CheckInCancel = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBoxOut = New System.Windows.Forms.GroupBox()
        Me.CheckOutCorrection = New System.Windows.Forms.CheckBox()
        Me.CheckOutCancel = New System.Windows.Forms.CheckBox()
        Me.NumericInTimeHH = New System.Windows.Forms.NumericUpDown()
        Me.NumericInTimeMM = New System.Windows.Forms.NumericUpDown()
        Me.NumericOutTimeMM = New System.Windows.Forms.NumericUpDown()
        Me.NumericOutTimeHH = New System.Windows.Forms.NumericUpDown()
        Me.Panel1.SuspendLayout()
        Me.GroupBoxIn.SuspendLayout()
        Me.GroupBoxOut.SuspendLayout()
        CType(Me.NumericInTimeHH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericInTimeMM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericOutTimeMM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericOutTimeHH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextCardID
        '
        Me.TextCardID.BackColor = System.Drawing.SystemColors.Info
        Me.TextCardID.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextCardID.Enabled = False
        Me.TextCardID.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextCardID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextCardID.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextCardID.Location = New System.Drawing.Point(379, 131)
        Me.TextCardID.MaxLength = 16
        Me.TextCardID.Name = "TextCardID"
        Me.TextCardID.Size = New System.Drawing.Size(176, 13)
        Me.TextCardID.TabIndex = 61
        Me.TextCardID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(101, -1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(563, 40)
        Me.Label10.TabIndex = 60
        Me.Label10.Text = "　入退室訂正"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelMode
        '
        Me.LabelMode.BackColor = System.Drawing.Color.DarkBlue
        Me.LabelMode.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelMode.ForeColor = System.Drawing.Color.White
        Me.LabelMode.Location = New System.Drawing.Point(1, -1)
        Me.LabelMode.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelMode.Name = "LabelMode"
        Me.LabelMode.Size = New System.Drawing.Size(100, 40)
        Me.LabelMode.TabIndex = 59
        Me.LabelMode.Text = "訂正"
        Me.LabelMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.BtnClose)
        Me.Panel1.Controls.Add(Me.BtnDel)
        Me.Panel1.Controls.Add(Me.BtnUpdate)
        Me.Panel1.Controls.Add(Me.BtnNew)
        Me.Panel1.Location = New System.Drawing.Point(1, 370)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(663, 66)
        Me.Panel1.TabIndex = 58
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
        'BtnDel
        '
        Me.BtnDel.BackColor = System.Drawing.SystemColors.Control
        Me.BtnDel.Enabled = False
        Me.BtnDel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnDel.ForeColor = System.Drawing.Color.Red
        Me.BtnDel.Location = New System.Drawing.Point(213, 13)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(106, 42)
        Me.BtnDel.TabIndex = 11
        Me.BtnDel.Text = "削除"
        Me.BtnDel.UseVisualStyleBackColor = False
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
        Me.BtnUpdate.Text = "訂正送信"
        Me.BtnUpdate.UseVisualStyleBackColor = False
        '
        'BtnNew
        '
        Me.BtnNew.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNew.Enabled = False
        Me.BtnNew.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNew.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnNew.Location = New System.Drawing.Point(85, 13)
        Me.BtnNew.Name = "BtnNew"
        Me.BtnNew.Size = New System.Drawing.Size(106, 42)
        Me.BtnNew.TabIndex = 9
        Me.BtnNew.Text = "新規"
        Me.BtnNew.UseVisualStyleBackColor = False
        '
        'BtnCardRead
        '
        Me.BtnCardRead.BackColor = System.Drawing.Color.Coral
        Me.BtnCardRead.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCardRead.ForeColor = System.Drawing.Color.White
        Me.BtnCardRead.Location = New System.Drawing.Point(379, 82)
        Me.BtnCardRead.Name = "BtnCardRead"
        Me.BtnCardRead.Size = New System.Drawing.Size(176, 42)
        Me.BtnCardRead.TabIndex = 0
        Me.BtnCardRead.Text = "カード読み込み"
        Me.BtnCardRead.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(86, 94)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 19)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "生徒No"
        '
        'TextName
        '
        Me.TextName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextName.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextName.Location = New System.Drawing.Point(161, 131)
        Me.TextName.MaxLength = 20
        Me.TextName.Name = "TextName"
        Me.TextName.ReadOnly = True
        Me.TextName.Size = New System.Drawing.Size(194, 26)
        Me.TextName.TabIndex = 55
        '
        'TextCardNo
        '
        Me.TextCardNo.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextCardNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextCardNo.Location = New System.Drawing.Point(161, 91)
        Me.TextCardNo.MaxLength = 4
        Me.TextCardNo.Name = "TextCardNo"
        Me.TextCardNo.Size = New System.Drawing.Size(50, 26)
        Me.TextCardNo.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(108, 134)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 19)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "名前"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(424, 209)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(28, 19)
        Me.Label7.TabIndex = 73
        Me.Label7.Text = "時"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(424, 288)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(28, 19)
        Me.Label8.TabIndex = 74
        Me.Label8.Text = "時"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(512, 288)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(28, 19)
        Me.Label9.TabIndex = 76
        Me.Label9.Text = "分"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(512, 213)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(28, 19)
        Me.Label11.TabIndex = 75
        Me.Label11.Text = "分"
        '
        'GroupBoxIn
        '
        Me.GroupBoxIn.Controls.Add(Me.CheckInCorrection)
        Me.GroupBoxIn.Controls.Add(Me.CheckInCancel)
        Me.GroupBoxIn.Location = New System.Drawing.Point(161, 198)
        Me.GroupBoxIn.Name = "GroupBoxIn"
        Me.GroupBoxIn.Size = New System.Drawing.Size(194, 40)
        Me.GroupBoxIn.TabIndex = 81
        Me.GroupBoxIn.TabStop = False
        '
        'CheckInCorrection
        '
        Me.CheckInCorrection.AutoSize = True
        Me.CheckInCorrection.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckInCorrection.Location = New System.Drawing.Point(108, 11)
        Me.CheckInCorrection.Name = "CheckInCorrection"
        Me.CheckInCorrection.Size = New System.Drawing.Size(66, 23)
        Me.CheckInCorrection.TabIndex = 3
        Me.CheckInCorrection.Text = "訂正"
        Me.CheckInCorrection.UseVisualStyleBackColor = True
        '
        'CheckInCancel
        '
        Me.CheckInCancel.AutoSize = True
        Me.CheckInCancel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckInCancel.Location = New System.Drawing.Point(19, 11)
        Me.CheckInCancel.Name = "CheckInCancel"
        Me.CheckInCancel.Size = New System.Drawing.Size(66, 23)
        Me.CheckInCancel.TabIndex = 2
        Me.CheckInCancel.Text = "取消"
        Me.CheckInCancel.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(108, 213)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(47, 19)
        Me.Label14.TabIndex = 82
        Me.Label14.Text = "入室"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(108, 288)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 19)
        Me.Label3.TabIndex = 84
        Me.Label3.Text = "退室"
        '
        'GroupBoxOut
        '
        Me.GroupBoxOut.Controls.Add(Me.CheckOutCorrection)
        Me.GroupBoxOut.Controls.Add(Me.CheckOutCancel)
        Me.GroupBoxOut.Location = New System.Drawing.Point(161, 275)
        Me.GroupBoxOut.Name = "GroupBoxOut"
        Me.GroupBoxOut.Size = New System.Drawing.Size(194, 40)
        Me.GroupBoxOut.TabIndex = 83
        Me.GroupBoxOut.TabStop = False
        '
        'CheckOutCorrection
        '
        Me.CheckOutCorrection.AutoSize = True
        Me.CheckOutCorrection.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckOutCorrection.Location = New System.Drawing.Point(109, 11)
        Me.CheckOutCorrection.Name = "CheckOutCorrection"
        Me.CheckOutCorrection.Size = New System.Drawing.Size(66, 23)
        Me.CheckOutCorrection.TabIndex = 5
        Me.CheckOutCorrection.Text = "訂正"
        Me.CheckOutCorrection.UseVisualStyleBackColor = True
        '
        'CheckOutCancel
        '
        Me.CheckOutCancel.AutoSize = True
        Me.CheckOutCancel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckOutCancel.Location = New System.Drawing.Point(20, 11)
        Me.CheckOutCancel.Name = "CheckOutCancel"
        Me.CheckOutCancel.Size = New System.Drawing.Size(66, 23)
        Me.CheckOutCancel.TabIndex = 4
        Me.CheckOutCancel.Text = "取消"
        Me.CheckOutCancel.UseVisualStyleBackColor = True
        '
        'NumericInTimeHH
        '
        Me.NumericInTimeHH.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericInTimeHH.Location = New System.Drawing.Point(370, 206)
        Me.NumericInTimeHH.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.NumericInTimeHH.Name = "NumericInTimeHH"
        Me.NumericInTimeHH.Size = New System.Drawing.Size(52, 26)
        Me.NumericInTimeHH.TabIndex = 3
        Me.NumericInTimeHH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NumericInTimeMM
        '
        Me.NumericInTimeMM.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericInTimeMM.Location = New System.Drawing.Point(458, 207)
        Me.NumericInTimeMM.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NumericInTimeMM.Name = "NumericInTimeMM"
        Me.NumericInTimeMM.Size = New System.Drawing.Size(52, 26)
        Me.NumericInTimeMM.TabIndex = 4
        Me.NumericInTimeMM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NumericOutTimeMM
        '
        Me.NumericOutTimeMM.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericOutTimeMM.Location = New System.Drawing.Point(458, 283)
        Me.NumericOutTimeMM.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NumericOutTimeMM.Name = "NumericOutTimeMM"
        Me.NumericOutTimeMM.Size = New System.Drawing.Size(52, 26)
        Me.NumericOutTimeMM.TabIndex = 8
        Me.NumericOutTimeMM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NumericOutTimeHH
        '
        Me.NumericOutTimeHH.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericOutTimeHH.Location = New System.Drawing.Point(370, 283)
        Me.NumericOutTimeHH.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.NumericOutTimeHH.Name = "NumericOutTimeHH"
        Me.NumericOutTimeHH.Size = New System.Drawing.Size(52, 26)
        Me.NumericOutTimeHH.TabIndex = 7
        Me.NumericOutTimeHH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CancelInOut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(662, 436)
        Me.Controls.Add(Me.NumericOutTimeMM)
        Me.Controls.Add(Me.NumericOutTimeHH)
        Me.Controls.Add(Me.NumericInTimeMM)
        Me.Controls.Add(Me.NumericInTimeHH)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBoxOut)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.GroupBoxIn)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextCardID)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.LabelMode)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BtnCardRead)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextName)
        Me.Controls.Add(Me.TextCardNo)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CancelInOut"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "入退室訂正メール"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.GroupBoxIn.ResumeLayout(False)
        Me.GroupBoxIn.PerformLayout()
        Me.GroupBoxOut.ResumeLayout(False)
        Me.GroupBoxOut.PerformLayout()
        CType(Me.NumericInTimeHH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericInTimeMM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericOutTimeMM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericOutTimeHH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextCardID As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LabelMode As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents BtnUpdate As System.Windows.Forms.Button
    Friend WithEvents BtnNew As System.Windows.Forms.Button
    Friend WithEvents BtnCardRead As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextName As System.Windows.Forms.TextBox
    Friend WithEvents TextCardNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxIn As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxOut As System.Windows.Forms.GroupBox
    Friend WithEvents NumericInTimeHH As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericInTimeMM As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericOutTimeMM As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericOutTimeHH As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckInCancel As System.Windows.Forms.CheckBox
    Friend WithEvents CheckInCorrection As System.Windows.Forms.CheckBox
    Friend WithEvents CheckOutCorrection As System.Windows.Forms.CheckBox
    Friend WithEvents CheckOutCancel As System.Windows.Forms.CheckBox
End Class
