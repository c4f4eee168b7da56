' Loads the system master settings through SQLSysTemMst, shows them for editing, validates the
' edits and writes them back, then repaints the main form with the chosen colour. On load, an
' empty class name together with an empty entry subject is treated as first start: LabelMode shows
' 登録 and saving adds a record, otherwise it shows 修正 and saving updates. The five test buttons
' read the stored settings, not the text boxes, and pass them to SendMail. SendMail asks for a
' recipient and sends either through SmtpClient or through SendMail465, depending on the port.
' KeyPreview, switched off while a mail body box has focus, decides whether Enter moves focus like
' Tab.
Imports System.Data.SqlServerCe
Imports System.Windows.Forms


Public Class SystemMaintenance
    Dim CradIDAccess As SQLCardID = New SQLCardID
    ''' <summary>
    ''' Shared state of the form: Load fills it from the store, BtnUpdate overwrites its fields and
    ''' saves it, and the test buttons and both send methods read their settings and the add-name
    ''' flag from it.
    ''' </summary>
    Dim SystemMstAccess As SQLSysTemMst = New SQLSysTemMst

#Region "フォーム初期化処理"

    ''' <summary>
    ''' Mdb_Init has to run before SystemMst_Get. If the read fails, the method exits before the
    ''' mode label is set and before the Enter handler is attached, so Enter keeps its normal
    ''' behaviour.
    ''' </summary>
    Private Sub SystemMaintenance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MyBase.Load

        SystemMstAccess.Mdb_Init()

        If Not SystemMstAccess.SystemMst_Get() Then Exit Sub

        ' First start needs both values empty. For example, an empty name with a stored entry
        ' subject still counts as an edit, and the saved values are copied into the boxes.
        If SystemMstAccess.mdb_PlnaName = "" And SystemMstAccess.mdb_MailInSubject = "" Then
            '初回起動
            LabelMode.Text = "登録"
        Else
            '通常起動時
            LabelMode.Text = "修正"

            '表示データ設定
            TextPlnaName.Text = SystemMstAccess.mdb_PlnaName
            TextPostNo.Text = SystemMstAccess.mdb_PostNo
            TextAbbress1.Text = SystemMstAccess.mdb_Address1
            TextAddress2.Text = SystemMstAccess.mdb_Address2
            TextTel.Text = SystemMstAccess.mdb_Tel
            TextFax.Text = SystemMstAccess.mdb_Fax
            TextMailInSubject.Text = SystemMstAccess.mdb_MailInSubject
            TextMailInBody.Text = SystemMstAccess.mdb_MailInBody
            TextMailInAddress.Text = SystemMstAccess.mdb_MailInAddress
            TextMailInHost.Text = SystemMstAccess.mdb_MailInHost
            ' The port is held as a number in the store, so it is turned back into text for the
            ' box; the timers below are handled the same way.
            TextMailInPort.Text = CStr(SystemMstAccess.mdb_MailInPort)
            TextMailInUser.Text = SystemMstAccess.mdb_MailInUser
            TextMailInPassword.Text = SystemMstAccess.mdb_MailInPassword

            TextMailOutSubject.Text = SystemMstAccess.mdb_MailOutSubject
            TextMailOutBody.Text = SystemMstAccess.mdb_MailOutBody

            TextMailCorrectionSubject.Text = SystemMstAccess.mdb_MailCorrectionSubject
            TextMailCorrectionBody.Text = SystemMstAccess.mdb_MailCorrectionBody

            TextMailContactSubject.Text = SystemMstAccess.mdb_MailContactSubject
            TextMailContactBody.Text = SystemMstAccess.mdb_MailContactBody

            TextMailRegistSubject.Text = SystemMstAccess.mdb_MailRegistSubject
            TextMailRegistBody.Text = SystemMstAccess.mdb_MailRegistBody

            ' The flag is stored as the text CStr gives for a Boolean ("True" or "False") when
            ' saving, and CBool turns that text back into the check state.
            CheckMailAddName.Checked = CBool(SystemMstAccess.mdb_MailAddName)

            TextTimer2.Text = CStr(SystemMstAccess.mdb_Timer2)
            TextTimer3.Text = CStr(SystemMstAccess.mdb_Timer3)

            ' The colour is stored as the Win32 integer that ToWin32 produced when saving. For
            ' example, pure red is saved as "255", and FromWin32(255) turns it back into red.
            PanelColor.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(SystemMstAccess.mdb_Color))
            CheckCardReader.Checked = CBool(SystemMstAccess.mdb_CardReader)

        End If

        '最初にボタンを選択しない
        Me.AcceptButton = Nothing
        ' KeyPreview lets the form see key presses before the focused control. The handler is
        ' attached here with AddHandler, not with Handles, so it exists only after a successful
        ' load.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf SystemMaintenance_KeyDown

    End Sub

#Region "Enterキー-->Tabキー変換処理(テキスト、コンボボックスなど)"
    ''' <summary>
    ''' Enter without Alt or Ctrl moves focus forward, and Shift+Enter moves it backward, because
    ''' ProcessTabKey(False) steps in reverse. Marking the key handled and suppressed stops the
    ''' focused control from also receiving the Enter.
    ''' </summary>
    Private Sub SystemMaintenance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter AndAlso Not (e.Alt OrElse e.Control) Then
            Me.ProcessTabKey(Not e.Shift)
            e.Handled = True
            e.SuppressKeyPress = True
        End If

    End Sub
#End Region

#End Region

#Region "メールアドレス内容チェック"
    Public Shared Function IsValidMailAddress(ByVal address As String) As Boolean

        If String.IsNullOrEmpty(address) Then
            Return True
        End If

        ' Only FormatException is caught here; any other exception from the constructor reaches
        ' the caller.
        Try
            'アドレスとして有効かどうか調べる
            Dim m As Net.Mail.MailAddress = New Net.Mail.MailAddress(address)
        Catch ex As FormatException
            Return False
        End Try

        Return True

    End Function
#End Region

#Region "登録ボタン押下時処理、コントロールの変更をシステムマスタに反映する"
    ''' <summary>
    ''' Checks the required fields in a fixed order, and the first failing one gets a message and
    ''' the focus, with nothing written. It then asks for confirmation, re-reads the record, copies
    ''' the form into it, adds or updates, repaints the main form and closes. Any exception is
    ''' reported and the form closes as well.
    ''' </summary>
    Private Sub BtnUpdate_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles BtnUpdate.Click

        Try
            If TextPlnaName.Text = "" Then
                MessageBox.Show(" 塾教室名が入力されていません。　", "あんしんメール入退室配信ソフト")
                TextPlnaName.Focus()
                Exit Sub
            ElseIf TextMailInSubject.Text = "" Then
                MessageBox.Show(" 入室件名が入力されていません。　", "あんしんメール入退室配信ソフト")
                TextMailInSubject.Focus()
                Exit Sub

            ElseIf TextMailInAddress.Text = "" Then
                MessageBox.Show(" 入室メールアドレスが入力されていません。　", "あんしんメール入退室配信ソフト")
                TextMailInAddress.Focus()
                Exit Sub
            ElseIf IsValidMailAddress(TextMailInAddress.Text) = False Then
                MessageBox.Show(" 入室メールアドレスの形式が違います。　", "あんしんメール入退室配信ソフト")
                TextMailInAddress.Focus()
                Exit Sub
            ElseIf TextMailInHost.Text = "" Then
                MessageBox.Show(" 入室送信サーバーが入力されていません。　", "あんしんメール入退室配信ソフト")
                TextMailInHost.Focus()
                Exit Sub
            ElseIf TextMailInPort.Text = "" Then
                MessageBox.Show(" 入室送信ポートが入力されてません。　", "あんしんメール入退室配信ソフト")
                TextMailInPort.Focus()
                Exit Sub
            ElseIf Not IsNumeric(TextMailInPort.Text) Then
                MessageBox.Show(" 入室送信ポートに数値以外の値が入力されています。　", "あんしんメール入退室配信ソフト")
                TextMailInPort.Focus()
                Exit Sub
            ElseIf TextMailInUser.Text = "" Then
                MessageBox.Show(" 入室ユーザーが入力されていません。　", "あんしんメール入退室配信ソフト")
                TextMailInUser.Focus()
                Exit Sub
            ElseIf TextMailInPassword.Text = "" Then
                MessageBox.Show(" 入室パスワードが入力されていません。　", "あんしんメール入退室配信ソフト")
                TextMailInPassword.Focus()
                Exit Sub

            ElseIf TextTimer2.Text = "" Then
                MessageBox.Show(" カード読み込み間隔が入力されていません。　", "あんしんメール入退室配信ソフト")
                TextTimer2.Focus()
                Exit Sub
            ElseIf Not IsNumeric(TextTimer2.Text) Then
                MessageBox.Show(" カード読み込み間隔に数値以外の値が入力されています。　", "あんしんメール入退室配信ソフト")
                TextTimer2.Focus()
                Exit Sub
            ElseIf TextTimer3.Text = "" Then
                MessageBox.Show(" 同一カード許可間隔が入力されていません。　", "あんしんメール入退室配信ソフト")
                TextTimer3.Focus()
                Exit Sub
            ElseIf Not IsNumeric(TextTimer3.Text) Then
                MessageBox.Show(" 同一カード許可間隔に数値以外の値が入力されています。　", "あんしんメール入退室配信ソフト")
                TextTimer3.Focus()
                Exit Sub
            End If

            ' The Then branch is empty on purpose: only Yes continues, and No exits without
            ' changes.
            If MessageBox.Show("　登録します。　宜しいですか？　　", _
                       "あんしんメール入退室配信ソフト", MessageBoxButtons.YesNo, _
                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            Else
                Exit Sub
            End If

            ' Re-reading first means fields this form does not show, such as the setting date,
            ' keep their stored values. If the read fails, nothing is written, but the form still
            ' closes below.
            If SystemMstAccess.SystemMst_Get Then
                '更新・登録時にデータ設定を行う
                SystemMstAccess.mdb_PlnaName = TextPlnaName.Text
                SystemMstAccess.mdb_PostNo = TextPostNo.Text
                SystemMstAccess.mdb_Address1 = TextAbbress1.Text
                SystemMstAccess.mdb_Address2 = TextAddress2.Text
                SystemMstAccess.mdb_Tel = TextTel.Text
                SystemMstAccess.mdb_Fax = TextFax.Text
                SystemMstAccess.mdb_MailInSubject = TextMailInSubject.Text
                SystemMstAccess.mdb_MailInBody = TextMailInBody.Text
                SystemMstAccess.mdb_MailInAddress = TextMailInAddress.Text
                SystemMstAccess.mdb_MailInHost = TextMailInHost.Text
                SystemMstAccess.mdb_MailInPort = CLng(TextMailInPort.Text)
                SystemMstAccess.mdb_MailInUser = TextMailInUser.Text
                SystemMstAccess.mdb_MailInPassword = TextMailInPassword.Text

                SystemMstAccess.mdb_MailOutSubject = TextMailOutSubject.Text
                SystemMstAccess.mdb_MailOutBody = TextMailOutBody.Text
                ' The exit mail, and the correction, contact and registration mails below, take
                ' their address, host, port, user and password from the entry mail boxes; only
                ' their subject and body come from their own boxes. Their test sends therefore go
                ' through the entry server settings.
                SystemMstAccess.mdb_MailOutAddress = TextMailInAddress.Text
                SystemMstAccess.mdb_MailOutHost = TextMailInHost.Text
                SystemMstAccess.mdb_MailOutPort = CLng(TextMailInPort.Text)
                SystemMstAccess.mdb_MailOutUser = TextMailInUser.Text
                SystemMstAccess.mdb_MailOutPassword = TextMailInPassword.Text


                SystemMstAccess.mdb_MailCorrectionSubject = TextMailCorrectionSubject.Text
                SystemMstAccess.mdb_MailCorrectionBody = TextMailCorrectionBody.Text
                SystemMstAccess.mdb_MailCorrectionAddress = TextMailInAddress.Text
                SystemMstAccess.mdb_MailCorrectionHost = TextMailInHost.Text
                SystemMstAccess.mdb_MailCorrectionPort = CLng(TextMailInPort.Text)
                SystemMstAccess.mdb_MailCorrectionUser = TextMailInUser.Text
                SystemMstAccess.mdb_MailCorrectionPassword = TextMailInPassword.Text

                SystemMstAccess.mdb_MailContactSubject = TextMailContactSubject.Text
                SystemMstAccess.mdb_MailContactBody = TextMailContactBody.Text
                SystemMstAccess.mdb_MailContactAddress = TextMailInAddress.Text
                SystemMstAccess.mdb_MailContactHost = TextMailInHost.Text
                SystemMstAccess.mdb_MailContactPort = CLng(TextMailInPort.Text)
                SystemMstAccess.mdb_MailContactUser = TextMailInUser.Text
                SystemMstAccess.mdb_MailContactPassword = TextMailInPassword.Text

                SystemMstAccess.mdb_MailRegistSubject = TextMailRegistSubject.Text
                SystemMstAccess.mdb_MailRegistBody = TextMailRegistBody.Text
                SystemMstAccess.mdb_MailRegistAddress = TextMailInAddress.Text
                SystemMstAccess.mdb_MailRegistHost = TextMailInHost.Text
                SystemMstAccess.mdb_MailRegistPort = CLng(TextMailInPort.Text)
                SystemMstAccess.mdb_MailRegistUser = TextMailInUser.Text
                SystemMstAccess.mdb_MailRegistPassword = TextMailInPassword.Text

                ' Saved as the text "True" or "False", which matches the CBool in Load and the
                ' comparison with True in the send methods.
                SystemMstAccess.mdb_MailAddName = CStr(CheckMailAddName.Checked)

                SystemMstAccess.mdb_Timer2 = CLng(TextTimer2.Text)
                SystemMstAccess.mdb_Timer3 = CLng(TextTimer3.Text)

                ' The panel colour is packed into a Win32 integer and saved as text, which Load
                ' and the repaint below decode with FromWin32.
                SystemMstAccess.mdb_Color = CStr(System.Drawing.ColorTranslator.ToWin32(PanelColor.BackColor))

                SystemMstAccess.mdb_CardReader = CStr(CheckCardReader.Checked)

                ' The date is filled only while it is empty, so the yyyyMMdd stamp from the first
                ' save stays on later edits.
                If SystemMstAccess.mdb_SettingDate = "" Then
                    SystemMstAccess.mdb_SettingDate = Format(Date.Now, "yyyyMMdd")
                End If

                ' The choice between add and update rests on the mode set when the form loaded,
                ' not on checking the store again.
                If LabelMode.Text = "登録" Then
                    '新規登録時
                    SystemMstAccess.SystemMst_Add()
                Else
                    '修正時
                    SystemMstAccess.SystemMst_UpDate()
                End If

                ' After the colour is written above, the string holds a number and is not empty,
                ' so the main form's name label and its colour-bearing controls are repainted
                ' whenever the record was read.
                If SystemMstAccess.mdb_Color.Length <> 0 Then
                    MainForm.LabelPlnaName.Text = SystemMstAccess.mdb_PlnaName
                    MainForm.BackColor = System.Drawing.ColorTranslator.FromWin32( _
                        CInt(SystemMstAccess.mdb_Color))
                    MainForm.LabelPlnaName.BackColor = System.Drawing.ColorTranslator.FromWin32( _
                        CInt(SystemMstAccess.mdb_Color))
                    MainForm.PanelInfo.BackColor = System.Drawing.ColorTranslator.FromWin32( _
                        CInt(SystemMstAccess.mdb_Color))
                    MainForm.LabelInOutRoom.BackColor = System.Drawing.ColorTranslator.FromWin32( _
                        CInt(SystemMstAccess.mdb_Color))
                    MainForm.LabelName.BackColor = System.Drawing.ColorTranslator.FromWin32( _
                        CInt(SystemMstAccess.mdb_Color))

                    MainForm.LabelReder.BackColor = System.Drawing.ColorTranslator.FromWin32( _
                        CInt(SystemMstAccess.mdb_Color))
                    MainForm.LabelInternet.BackColor = System.Drawing.ColorTranslator.FromWin32( _
                        CInt(SystemMstAccess.mdb_Color))
                    MainForm.LabelRederOK.BackColor = System.Drawing.ColorTranslator.FromWin32( _
                        CInt(SystemMstAccess.mdb_Color))
                    MainForm.LabelInternetOK.BackColor = System.Drawing.ColorTranslator.FromWin32( _
                        CInt(SystemMstAccess.mdb_Color))

                End If
            End If

            Me.Close()

        Catch ex As Exception
            ' The message joins ErrorToString(), the text for the current Err number, with the
            ' exception's own message.
            MsgBox("　システム情報登録エラー　→　" & ErrorToString() & " " & ex.Message, , "あんしんメール入退室配信ソフト")
            Me.Close()
        End Try


    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()

    End Sub
#End Region

#Region "メール送信（テスト）"
    Function SendMail(ByVal wSubJect As String, ByVal wBody As String, _
                        ByVal wAddress As String, ByVal wHost As String, ByVal wPort As Integer, _
                        ByVal wUser As String, ByVal wPassword As String, ByVal wMsg As String) As Boolean

        ' Returns False when the prompt is cancelled, the address is rejected or the send fails;
        ' a failed send is reported in a message box. Ports other than 25 and 587 go through
        ' SendMail465, as the real sends do.
        If wPort <> 25 And wPort <> 587 Then Return SendMail465(wSubJect, wBody, wAddress, wHost, wPort, wUser, wPassword, wMsg)
        SendMail = True

        Me.TopMost = False
        ' TopMost is dropped so the InputBox can appear in front of this form, and it is set back
        ' to True afterward whatever it was before. InputBox returns an empty string on Cancel, so
        ' Cancel and an empty entry get the same message.
        Dim SendMailAddress As String = InputBox("　テスト送信先のメールアドレスを入力して下さい。　" & vbCrLf & vbCrLf & _
                                     "　件名、本文のイメージが確認出来ます。 ", "あんしんメール入退室配信ソフト")
        Me.TopMost = True

        If SendMailAddress = "" Then
            MessageBox.Show(" キャンセル又は、送信先のメールアドレスが入力されていません。　", "あんしんメール入退室配信ソフト")
            Return False
        ElseIf IsValidMailAddress(SendMailAddress) = False Then
            MessageBox.Show(Me, " テスト送信先のメールアドレスの形式が違います。　", "あんしんメール入退室配信ソフト")
            TextPlnaName.Focus()
            Return False
        End If


        'メール作成
        Dim msg As Net.Mail.MailMessage = New Net.Mail.MailMessage()
        ' The recipient comes from the prompt, while the sender is the configured address that the
        ' caller passed in.
        msg.To.Add(New Net.Mail.MailAddress(SendMailAddress))
        'メール送信元
        msg.From = New Net.Mail.MailAddress(wAddress)
        'メール件名・本文

        msg.Subject = wSubJect

        ' The stored "True" text is converted for the comparison. When it is true, the caller's
        ' sample line, such as the 入室 line from the entry button, goes above the body, separated
        ' by CrLf.
        If SystemMstAccess.mdb_MailAddName = True Then
            msg.Body = wMsg & vbCrLf & wBody
        Else
            msg.Body = wBody
        End If

        '配達の優先度を高くする
        msg.Priority = Net.Mail.MailPriority.High
        '配達結果を受け取る
        msg.DeliveryNotificationOptions = Net.Mail.DeliveryNotificationOptions.OnSuccess Or _
            Net.Mail.DeliveryNotificationOptions.OnFailure Or _
            Net.Mail.DeliveryNotificationOptions.Delay

        'SMTPサーバーの設定
        Dim sc As Net.Mail.SmtpClient = New Net.Mail.SmtpClient()
        sc.Host = wHost
        sc.Port = wPort

        sc.Credentials = New System.Net.NetworkCredential( _
            wUser, wPassword)

        sc.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.Network
        ' With EnableSsl, SmtpClient upgrades the connection with STARTTLS, which suits ports 25
        ' and 587. Other ports were sent to SendMail465 at the top of the method.
        sc.EnableSsl = True

        'メール送信(同期)
        Try
            ' The send is synchronous, so the form waits until the server answers or the call
            ' throws.
            sc.Send(msg)
        Catch ex As Exception
            MessageBox.Show(" テストメールの配信に失敗しました。　" & ex.Message, "あんしんメール入退室配信ソフト")
            SendMail = False
        Finally
            ' The message and the client are disposed whether or not Send throws.
            msg.Dispose()
            sc.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Uses the same prompt and body rules as SendMail, but sends through NonMailClass.SmtpSend
    ''' with "LOGIN" and "SSL". It returns False when the address prompt is rejected or the send fails.
    ''' </summary>
    Function SendMail465(ByVal wSubJect As String, ByVal wBody As String, _
                        ByVal wAddress As String, ByVal wHost As String, ByVal wPort As Integer, _
                        ByVal wUser As String, ByVal wPassword As String, ByVal wMsg As String) As Boolean

        '465メール送信クラス
        Dim NonMailClass As NonMailNet.NonMailClass = New NonMailNet.NonMailClass

        ' The result starts as True and is cleared only if SmtpSend throws; a prompt that is
        ' rejected returns False before any send.
        SendMail465 = True

        Me.TopMost = False
        Dim SendMailAddress As String = InputBox("　テスト送信先のメールアドレスを入力して下さい。　" & vbCrLf & vbCrLf & _
                                     "　件名、本文のイメージが確認出来ます。 ", "あんしんメール入退室配信ソフト")
        Me.TopMost = True

        If SendMailAddress = "" Then
            MessageBox.Show(" キャンセル又は、送信先のメールアドレスが入力されていません。　", "あんしんメール入退室配信ソフト")
            Return False
        ElseIf IsValidMailAddress(SendMailAddress) = False Then
            MessageBox.Show(Me, " テスト送信先のメールアドレスの形式が違います。　", "あんしんメール入退室配信ソフト")
            TextPlnaName.Focus()
            Return False
        End If

        Dim SendMailBody As String

        ' Builds the same body as SendMail: the sample line and CrLf go first when the add-name
        ' flag is stored as true.
        If SystemMstAccess.mdb_MailAddName = True Then
            SendMailBody = wMsg & vbCrLf & wBody
        Else
            SendMailBody = wBody
        End If

        'メール送信
        Try
            ' A failure is seen only through an exception; nothing else from the call is checked
            ' before the result stays True.
            NonMailClass.SmtpSend(wHost, wPort, _
                            wUser, wPassword, _
                            wAddress, SendMailAddress, "", "", _
                            wSubJect, SendMailBody, "", "LOGIN", True, "SSL")
        Catch ex As Exception
            MessageBox.Show(" テストメールの配信に失敗しました。　" & ex.Message, "あんしんメール入退室配信ソフト")
            SendMail465 = False
        End Try

    End Function

#Region "入室メールテスト送信ボタン押下時処理"
    ''' <summary>
    ''' The test uses the settings read when the form opened or last saved, not unsaved text in the
    ''' boxes. It is refused while the stored class name is empty. CInt narrows the stored Long port
    ''' for SendMail.
    ''' </summary>
    Private Sub BtnTstInMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTstInMail.Click
        If SystemMstAccess.mdb_PlnaName = "" Then
            MessageBox.Show(" 必要項目を入力し登録後、テスト配信を行って下さい。　", "あんしんメール入退室配信ソフト")
            Exit Sub
        End If

        If SendMail(SystemMstAccess.mdb_MailInSubject, SystemMstAccess.mdb_MailInBody, _
                    SystemMstAccess.mdb_MailInAddress, SystemMstAccess.mdb_MailInHost, CInt(SystemMstAccess.mdb_MailInPort), _
                    SystemMstAccess.mdb_MailInUser, SystemMstAccess.mdb_MailInPassword, "入室　○○○○さん") Then
            MessageBox.Show(" テストメールを配信しました。　", "あんしんメール入退室配信ソフト")
        End If

    End Sub
#End Region

#Region "退室メールテスト送信ボタン押下時処理"
    ''' <summary>
    ''' Uses the stored exit settings; a save fills their server fields from the entry mail boxes.
    ''' </summary>
    Private Sub BtnTstOutMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTstOutMail.Click
        If SystemMstAccess.mdb_PlnaName = "" Then
            MessageBox.Show(" 必要項目を入力し登録後、テスト配信を行って下さい。　", "あんしんメール入退室配信ソフト")
            Exit Sub
        End If

        If SendMail(SystemMstAccess.mdb_MailOutSubject, SystemMstAccess.mdb_MailOutBody, _
                    SystemMstAccess.mdb_MailOutAddress, SystemMstAccess.mdb_MailOutHost, CInt(SystemMstAccess.mdb_MailOutPort), _
                    SystemMstAccess.mdb_MailOutUser, SystemMstAccess.mdb_MailOutPassword, "退室　○○○○さん") Then
            MessageBox.Show(" テストメールを配信しました。　", "あんしんメール入退室配信ソフト")
        End If
    End Sub
#End Region

#Region "訂正メールテスト送信ボタン押下時処"
    ''' <summary>
    ''' Uses the stored correction settings and passes the 訂正 sample line, shown only when the
    ''' add-name flag is on.
    ''' </summary>
    Private Sub BtnTstCorrectionMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTstCorrectionMail.Click
        If SystemMstAccess.mdb_PlnaName = "" Then
            MessageBox.Show(" 必要項目を入力し登録後、テスト配信を行って下さい。　", "あんしんメール入退室配信ソフト")
            Exit Sub
        End If

        If SendMail(SystemMstAccess.mdb_MailCorrectionSubject, SystemMstAccess.mdb_MailCorrectionBody, _
                    SystemMstAccess.mdb_MailCorrectionAddress, SystemMstAccess.mdb_MailCorrectionHost, CInt(SystemMstAccess.mdb_MailCorrectionPort), _
                    SystemMstAccess.mdb_MailCorrectionUser, SystemMstAccess.mdb_MailCorrectionPassword, "訂正　○○○○さん") Then
            MessageBox.Show(" テストメールを配信しました。　", "あんしんメール入退室配信ソフト")
        End If
    End Sub
#End Region

#Region "連絡メールテスト送信ボタン押下時処"
    ''' <summary>
    ''' Uses the stored contact settings and passes the 連絡 sample line, shown only when the add-name
    ''' flag is on.
    ''' </summary>
    Private Sub BtnTstContactMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTstContactMail.Click
        If SystemMstAccess.mdb_PlnaName = "" Then
            MessageBox.Show(" 必要項目を入力し登録後、テスト配信を行って下さい。　", "あんしんメール入退室配信ソフト")
            Exit Sub
        End If

        If SendMail(SystemMstAccess.mdb_MailContactSubject, SystemMstAccess.mdb_MailContactBody, _
                    SystemMstAccess.mdb_MailContactAddress, SystemMstAccess.mdb_MailContactHost, CInt(SystemMstAccess.mdb_MailContactPort), _
                    SystemMstAccess.mdb_MailContactUser, SystemMstAccess.mdb_MailContactPassword, "連絡　○○○○さん") Then
            MessageBox.Show(" テストメールを配信しました。　", "あんしんメール入退室配信ソフト")
        End If
    End Sub
#End Region

#Region "登録完了テスト送信ボタン押下時処"
    ''' <summary>
    ''' Uses the stored registration settings and passes the 登録完了 sample line, shown only when the
    ''' add-name flag is on.
    ''' </summary>
    Private Sub BtnTstRegistMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTstRegistMail.Click
        If SystemMstAccess.mdb_PlnaName = "" Then
            MessageBox.Show(" 必要項目を入力し登録後、テスト配信を行って下さい。　", "あんしんメール入退室配信ソフト")
            Exit Sub
        End If

        If SendMail(SystemMstAccess.mdb_MailRegistSubject, SystemMstAccess.mdb_MailRegistBody, _
                    SystemMstAccess.mdb_MailRegistAddress, SystemMstAccess.mdb_MailRegistHost, CInt(SystemMstAccess.mdb_MailRegistPort), _
                    SystemMstAccess.mdb_MailRegistUser, SystemMstAccess.mdb_MailRegistPassword, "登録完了　○○○○さん") Then
            MessageBox.Show(" テストメールを配信しました。　", "あんしんメール入退室配信ソフト")
        End If
    End Sub
#End Region

#End Region

#Region "編集許可、不許可"
    ''' <summary>
    ''' Each change flips the boxes' current Enabled state instead of reading Checked, so whether
    ''' they match the check box depends on the state they start with.
    ''' </summary>
    Private Sub CheckEditOK_CheckedChanged(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles CheckEditOK.CheckedChanged
        TextTimer2.Enabled = Not TextTimer2.Enabled
        TextTimer3.Enabled = Not TextTimer3.Enabled
    End Sub
#End Region

#Region "背景色設定"
    ''' <summary>
    ''' Double-clicking opens a colour dialog that starts at the panel's current colour. A chosen
    ''' colour only changes the panel here; it reaches the store and the main form when the settings
    ''' are saved.
    ''' </summary>
    Private Sub PanelColor_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelColor.DoubleClick
        Dim cdg As New System.Windows.Forms.ColorDialog()
        cdg.Color = PanelColor.BackColor
        cdg.AllowFullOpen = True
        cdg.SolidColorOnly = False
        ' Preset entries for the dialog's custom colour slots.
        cdg.CustomColors = _
            New Integer() {&H33, &H66, &H99, &HCC, _
                           &H3300, &H3333, &H3366, &H3399, _
                           &H33CC, &H6600, &H6633, &H6666, _
                           &H6699, &H66CC, &H9900, &H9933}

        If cdg.ShowDialog() = DialogResult.OK Then
            PanelColor.BackColor = cdg.Color
        End If

    End Sub
#End Region



    ''' <summary>
    ''' While a mail body box has focus, KeyPreview is turned off so Enter reaches the box instead
    ''' of being turned into a Tab by the form's key handler.
    ''' </summary>
    Private Sub TextMailInBody_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextMailInBody.GotFocus, TextMailCorrectionBody.GotFocus, _
        TextMailContactBody.GotFocus, TextMailRegistBody.GotFocus, TextMailOutBody.GotFocus

        Me.KeyPreview = False
    End Sub
    ''' <summary>
    ''' Turns KeyPreview back on when a body box loses focus, so Enter moves focus again in the
    ''' other fields.
    ''' </summary>
    Private Sub TextMailInBody_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextMailInBody.LostFocus, TextMailCorrectionBody.LostFocus, _
        TextMailContactBody.LostFocus, TextMailRegistBody.LostFocus, TextMailOutBody.LostFocus

        Me.KeyPreview = True
    End Sub
End Class
