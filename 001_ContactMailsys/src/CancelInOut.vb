' Lets an operator cancel or correct the recorded entry and exit times on one card holder's record
' and mail the change to the holder's contacts. Load reads the system settings and opens the card
' table. A card read or a typed number then loads one record into CradIDAccess and shows its name
' and times. For each direction, ticking Cancel or Correction clears the other, and only
' Correction enables the time boxes. BtnUpdate_Click checks the times, asks for confirmation,
' writes the new times into CradIDAccess, saves it, sends the mail through SendMail or SendMail465
' depending on the port, and then tells MainForm; because CradIDAccess and SystemMstAccess carry
' state between these steps, a lookup must come before Update.
Imports System.Data.SqlServerCe
Imports System.Net.NetworkInformation
Imports System.Net.Mail
Imports System.Management
Imports modFelicaLib

Public Class CancelInOut

    ''' <summary>
    ''' Wraps the card reader; BtnCardRead_Click connects through it, polls for a card and reads the
    ''' card identifier from it.
    ''' </summary>
    Private felicalib As New CFelicaLib

    ''' <summary>
    ''' Holds the card record currently on screen. Lookups fill its mdb_ fields, BtnUpdate_Click
    ''' overwrites the in and out times in it and then saves it, and both mail senders read its six
    ''' recipient slots, so Update works on whatever record was loaded last.
    ''' </summary>
    Private CradIDAccess As New SQLCardID
    Private iniRead As New InitialProcedure
    ''' <summary>
    ''' Loaded once in CancelInOut_Load. It supplies the card reader switch, the setup-date check,
    ''' the name-in-mail switch and every correction mail server setting used later.
    ''' </summary>
    Private SystemMstAccess As New SQLSysTemMst
    Public wPath As String
    Private svCardID As String
    '****************************************************************************
    ''' <summary>
    ''' KeyDown イベント ハンドラ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CancelInOut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        Me.KeyDown
        ' Enter moves focus like Tab, and Shift+Enter moves backward because the forward flag is
        ' Not e.Shift; Ctrl+Enter is left alone. Wrap-around is on, so leaving the last control
        ' returns focus to the first.
        If e.KeyCode = Keys.Enter AndAlso Not e.Control Then
            Me.SelectNextControl(Me.ActiveControl, Not e.Shift, True, True, True)
        End If
    End Sub
    '****************************************************************************
    ''' <summary>
    ''' Form Load イベント ハンドラ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CancelInOut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If the settings cannot be read, the controls keep their designer state and Mdb_Init is
        ' skipped, so later lookups rely on this call succeeding.
        If Not SystemMstAccess.SystemMst_Get() Then Exit Sub

        'カードリーダーを利用しない設定の場合、
        If Not CBool(SystemMstAccess.mdb_CardReader) Then
            'カードＩＤ欄・カード読み込みボタンを非表示にする。
            BtnCardRead.Visible = False
            TextCardID.Visible = False
        End If
        'カードＩＤテーブルを開く
        CradIDAccess.Mdb_Init()
    End Sub
    '****************************************************************************
    ''' <summary>
    ''' KeyPress イベント ハンドラ
    ''' </summary>
    ''' <param name="sender">Object型</param>
    ''' <param name="e">KeyPressExent型</param>
    ''' <remarks>Enter キーを無効にしている</remarks>
    Private Sub CancelInOut_KeyPress(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Marks the Enter character as handled, so it goes no further after KeyDown has already
        ' moved focus.
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
        End If
    End Sub
    '****************************************************************************
    ''' <summary>
    ''' カードＩＤの読み込み
    ''' </summary>
    ''' <param name="wID">カードＩＤ</param>
    ''' <returns>Boolean型</returns>
    ''' <remarks></remarks>
    Public Function IdMstRead(ByVal wID As String) As Boolean
        ' Looks up the record by the given key and copies it to the screen. BtnCardRead_Click
        ' repeats the same screen-filling steps, so a change here must also be made there.
        IdMstRead = True

        'カードＩＤマスタを読み込めない場合は、抜ける。
        If Not CradIDAccess.CardID_Get(wID) Then Exit Function

        '該当レコードが存在する場合、画面の生徒No・名前・入退室時間をセットする
        If Not Me.CradIDAccess.mdb_CardID = "" Then
            ' When mdb_CardID is empty after a successful lookup, every field on screen keeps its
            ' previous value.
            Me.TextCardNo.Text = Me.CradIDAccess.mdb_CardNo
            Me.TextName.Text = Me.CradIDAccess.mdb_Name
            '入室時間
            If CradIDAccess.mdb_InRoom = "" Then
                ' With no entry time recorded there is nothing to cancel, and the time boxes show
                ' 0:0. They stay disabled until Correction is ticked.
                CheckInCancel.Enabled = False
                NumericInTimeHH.Text = "0"
                NumericInTimeMM.Text = "0"
            Else
                CheckInCancel.Enabled = True
                ' Times are stored as "HH:MM:SS", so characters 0-1 are the hour and 3-4 are the
                ' minute: "08:45:00" shows 08 and 45. BtnUpdate_Click writes times in this same
                ' layout.
                NumericInTimeHH.Text = CradIDAccess.mdb_InRoom.Substring(0, 2)
                NumericInTimeMM.Text = CradIDAccess.mdb_InRoom.Substring(3, 2)
            End If
            NumericInTimeHH.Enabled = False
            NumericInTimeMM.Enabled = False
            '退室時間
            If CradIDAccess.mdb_OutRoom = "" Then
                ' The exit time follows the same rule: with no recorded exit, the exit cancel box
                ' is disabled and 0:0 is shown.
                CheckOutCancel.Enabled = False
                NumericOutTimeHH.Text = "0"
                NumericOutTimeMM.Text = "0"
            Else
                CheckOutCancel.Enabled = True
                ' Same hour and minute slicing as for the entry time.
                NumericOutTimeHH.Text = CradIDAccess.mdb_OutRoom.Substring(0, 2)
                NumericOutTimeMM.Text = CradIDAccess.mdb_OutRoom.Substring(3, 2)
            End If
            NumericOutTimeHH.Enabled = False
            NumericOutTimeMM.Enabled = False
        End If

    End Function
    '****************************************************************************
    ''' <summary>
    ''' 生徒No テキスト ボックス KeyPress
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextCardNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextCardNo.KeyPress
        '数字キーと Backspace だけを通す
        If ("0"c <= e.KeyChar AndAlso e.KeyChar <= "9"c) OrElse _
        e.KeyChar = Chr(Keys.Back) Then Exit Sub
        '他はキャンセル
        e.Handled = True
    End Sub
    '****************************************************************************
    ''' <summary>
    ''' 生徒No テキスト ボックス Validated
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextCardNo_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextCardNo.Validated
        ' Emptying the number box also clears the card ID, so the ID never keeps a value from the
        ' previous holder.
        If Not Me.TextCardNo.Text = "" Then
            ' The typed number is used as the lookup key only when no card reader is in use. With
            ' a reader, the ID comes from BtnCardRead_Click and this handler changes nothing while
            ' the box holds text.
            If SystemMstAccess.mdb_CardReader = False Then
                If Not IdMstRead(Me.TextCardNo.Text) Then Exit Sub
                ' When the lookup gives no card ID, the number itself becomes the card ID, so
                ' number 123 with no record puts 123 in TextCardID.
                If Me.CradIDAccess.mdb_CardID = "" Then
                    Me.TextCardID.Text = Me.TextCardNo.Text
                Else
                    Me.TextCardID.Text = Me.CradIDAccess.mdb_CardID
                End If
            End If
        Else
            Me.TextCardID.Text = ""
        End If
    End Sub
    '****************************************************************************
    ''' <summary>
    ''' btnCardRead　クリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnCardRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCardRead.Click
        ' A failed connection or an empty reader each end with a message and leave the screen
        ' unchanged.
        If Me.felicalib.Pasori_Connect = False Then
            MessageBox.Show("　カードリーダーに接続できません。" + "　リーダーの接続を確認して下さい。　", _
            "あんしんメール入退室配信ソフト")
        Else
            'カード読込後、生徒Noに遷移する。
            If felicalib.Polling = True Then
                ' The ID read from the card fills TextCardID first and then serves as the lookup
                ' key. Focus moves to the number box before the lookup fills it in.
                Me.TextCardID.Text = felicalib.getIDm()
                Me.TextCardNo.Focus()

                ' From here on, the steps are the same as in IdMstRead, but keyed on the card ID
                ' instead of the typed number.
                If Not CradIDAccess.CardID_Get(Me.TextCardID.Text) Then Exit Sub
                'レコードが存在する場合
                If Not Me.CradIDAccess.mdb_CardID = "" Then
                    Me.TextCardNo.Text = Me.CradIDAccess.mdb_CardNo
                    Me.TextName.Text = Me.CradIDAccess.mdb_Name
                    '入室時間
                    If CradIDAccess.mdb_InRoom = "" Then
                        CheckInCancel.Enabled = False
                        NumericInTimeHH.Text = "0"
                        NumericInTimeMM.Text = "0"
                    Else
                        CheckInCancel.Enabled = True
                        ' Same "HH:MM:SS" slicing as in IdMstRead.
                        NumericInTimeHH.Text = CradIDAccess.mdb_InRoom.Substring(0, 2)
                        NumericInTimeMM.Text = CradIDAccess.mdb_InRoom.Substring(3, 2)
                    End If
                    NumericInTimeHH.Enabled = False
                    NumericInTimeMM.Enabled = False
                    '退室時間
                    If CradIDAccess.mdb_OutRoom = "" Then
                        CheckOutCancel.Enabled = False
                        NumericOutTimeHH.Text = "0"
                        NumericOutTimeMM.Text = "0"
                    Else
                        CheckOutCancel.Enabled = True
                        NumericOutTimeHH.Text = CradIDAccess.mdb_OutRoom.Substring(0, 2)
                        NumericOutTimeMM.Text = CradIDAccess.mdb_OutRoom.Substring(3, 2)
                    End If
                    NumericOutTimeHH.Enabled = False
                    NumericOutTimeMM.Enabled = False
                End If
            Else
                MessageBox.Show( _
                        " " + "カードがセットされていません。", _
                        "あんしんメール入退室配信ソフト")
            End If
        End If
    End Sub
    '****************************************************************************
    ''' <summary>
    ''' メールアドレスのコマンド、チェック
    ''' </summary>
    ''' <param name="address">mdb_Mail</param>
    ''' <returns>True,FALSE</returns>
    ''' <remarks></remarks>
    Public Shared Function IsValidMailAddress(ByVal address As String) As Boolean
        ' Null or empty text counts as valid. Any other text is valid only if the MailAddress
        ' constructor accepts it without a FormatException, and the constructed address is then
        ' discarded.
        If String.IsNullOrEmpty(address) Then Return True

        Try
            Dim addr As MailAddress = New MailAddress(address)
        Catch ex As System.FormatException
            Return False
        End Try
        Return True
    End Function
    '****************************************************************************
    ''' <summary>
    ''' メールアドレスの補正
    ''' </summary>
    ''' <param name="address">mdb_Mail</param>
    ''' <returns>"xxxx"@xxx.xx.ne.jp</returns>
    ''' <remarks>Mailのアドレスが 123123@xxx.xx.ne.jp の場合</remarks>
    Public Shared Function CreateMailAddress(ByVal address As String) As String
        ' Splitting into at most two parts cuts only at the first "@", so any later "@" stays in
        ' the domain part.
        Dim ret() As String =
            address.Split(New Char() {"@"c}, 2)
        ' An address without "@" reaches no one, so it gives no recipient.
        If ret.Length < 2 Then Return ""
        ' Both senders use this result only for addresses that failed IsValidMailAddress. The part
        ' before the first "@" is sent in quoted form.
        Return """" + ret(0) + """@" + ret(1)
    End Function
    '****************************************************************************
    ''' <summary>
    ''' 訂正メールの送信（２５ポート使用時）
    ''' </summary>
    ''' <param name="wInOut"></param>
    ''' <remarks></remarks>
    Private Sub SendMail(ByVal wInOut As String)
        ' Each of the six slots adds a recipient only when its send flag is set. A valid address
        ' is added as is, an invalid one containing "@" is added in quoted form, and an invalid
        ' one without "@" is skipped.
        Dim mail As MailMessage = New MailMessage()
        ' メールの送信元と送信先メッセージ, 件名, 本文, 優先度, 通知オプション情報を設定
        If CradIDAccess.mdb_InOutMailSend1 = True Then
            If IsValidMailAddress(CradIDAccess.mdb_Mail1) = True Then
                mail.To.Add(New MailAddress(CradIDAccess.mdb_Mail1))
            ElseIf CradIDAccess.mdb_Mail1.Contains("@") Then
                mail.To.Add(CreateMailAddress(CradIDAccess.mdb_Mail1))
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend2 = True Then
            If IsValidMailAddress(CradIDAccess.mdb_Mail2) = True Then
                mail.To.Add(New MailAddress(CradIDAccess.mdb_Mail2))
            ElseIf CradIDAccess.mdb_Mail2.Contains("@") Then
                mail.To.Add(CreateMailAddress(CradIDAccess.mdb_Mail2))
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend3 = True Then
            If IsValidMailAddress(CradIDAccess.mdb_Mail3) = True Then
                mail.To.Add(New MailAddress(CradIDAccess.mdb_Mail3))
            ElseIf CradIDAccess.mdb_Mail3.Contains("@") Then
                mail.To.Add(CreateMailAddress(CradIDAccess.mdb_Mail3))
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend4 = True Then
            If IsValidMailAddress(CradIDAccess.mdb_Mail4) = True Then
                mail.To.Add(New MailAddress(CradIDAccess.mdb_Mail4))
            ElseIf CradIDAccess.mdb_Mail4.Contains("@") Then
                mail.To.Add(CreateMailAddress(CradIDAccess.mdb_Mail4))
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend5 = True Then
            If IsValidMailAddress(CradIDAccess.mdb_Mail5) = True Then
                mail.To.Add(New MailAddress(CradIDAccess.mdb_Mail5))
            ElseIf CradIDAccess.mdb_Mail5.Contains("@") Then
                mail.To.Add(CreateMailAddress(CradIDAccess.mdb_Mail5))
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend6 = True Then
            If IsValidMailAddress(CradIDAccess.mdb_Mail6) = True Then
                mail.To.Add(New MailAddress(CradIDAccess.mdb_Mail6))
            ElseIf CradIDAccess.mdb_Mail6.Contains("@") Then
                mail.To.Add(CreateMailAddress(CradIDAccess.mdb_Mail6))
            End If
        End If

        ' Sender, subject and server all come from the correction mail settings. The body is the
        ' per-change lines built by BtnUpdate_Click followed by the configured body text.
        mail.From = New MailAddress(SystemMstAccess.mdb_MailCorrectionAddress)
        mail.Subject = SystemMstAccess.mdb_MailCorrectionSubject
        mail.Body = wInOut + SystemMstAccess.mdb_MailCorrectionBody
        mail.Priority = MailPriority.High
        ' Asks for delivery status notices on success, on failure and on delay.
        mail.DeliveryNotificationOptions = DeliveryNotificationOptions.OnSuccess _
            Or DeliveryNotificationOptions.OnFailure Or DeliveryNotificationOptions.Delay
        ' SMTPサーバを指定
        Dim smtp As SmtpClient = New SmtpClient()
        smtp.Host = SystemMstAccess.mdb_MailCorrectionHost
        smtp.Port = SystemMstAccess.mdb_MailCorrectionPort
        smtp.Credentials = New System.Net.NetworkCredential( _
            SystemMstAccess.mdb_MailCorrectionUser, _
            SystemMstAccess.mdb_MailCorrectionPassword)
        smtp.DeliveryMethod = SmtpDeliveryMethod.Network
        ' SSL is turned on for both port 25 and port 587, since BtnUpdate_Click sends through this
        ' method for either port.
        smtp.EnableSsl = True
        ' SMTPサーバを使ってメール送信
        smtp.Send(mail)
        ' Runs only after Send returns. An exception from Send goes to the Catch in
        ' BtnUpdate_Click, which shows it instead of the success message below.
        mail.Dispose()
        MessageBox.Show(" 訂正メールを配信しました。　", _
            "あんしんメール入退室配信ソフト")
    End Sub
    '****************************************************************************
    ''' <summary>
    ''' 訂正メールの送信（４６５ポート使用時）
    ''' </summary>
    ''' <param name="wInOut"></param>
    ''' <remarks></remarks>
    Private Sub SendMail465(ByVal wInOut As String)
        ' Used for every port other than 25 and 587. Recipients are passed as one comma-separated
        ' string rather than as separate address objects.
        Dim nonmail As NonMailNet.NonMailClass = New NonMailNet.NonMailClass
        Dim wStMail As String
        wStMail = ""
        ' Unlike SendMail, an address that fails validation always goes through CreateMailAddress,
        ' whether or not it contains "@".
        If CradIDAccess.mdb_InOutMailSend1 = True Then
            If IsValidMailAddress(CradIDAccess.mdb_Mail1) = True Then
                wStMail = CradIDAccess.mdb_Mail1
            Else
                wStMail = CreateMailAddress(CradIDAccess.mdb_Mail1)
            End If
        End If
        ' A comma is added before each further enabled slot only when the list already holds text,
        ' so with slots 1 and 3 enabled the list is mail1 followed by a comma and mail3.
        If CradIDAccess.mdb_InOutMailSend2 = True Then
            If wStMail.Length <> 0 Then
                wStMail += ","
            End If
            If IsValidMailAddress(CradIDAccess.mdb_Mail2) = True Then
                wStMail += CradIDAccess.mdb_Mail2
            Else
                wStMail += CreateMailAddress(CradIDAccess.mdb_Mail2)
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend3 = True Then
            If wStMail.Length <> 0 Then
                wStMail += ","
            End If
            If IsValidMailAddress(CradIDAccess.mdb_Mail3) = True Then
                wStMail += CradIDAccess.mdb_Mail3
            Else
                wStMail += CreateMailAddress(CradIDAccess.mdb_Mail3)
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend4 = True Then
            If wStMail.Length <> 0 Then
                wStMail += ","
            End If
            If IsValidMailAddress(CradIDAccess.mdb_Mail4) = True Then
                wStMail += CradIDAccess.mdb_Mail4
            Else
                wStMail += CreateMailAddress(CradIDAccess.mdb_Mail4)
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend5 = True Then
            If wStMail.Length <> 0 Then
                wStMail += ","
            End If
            If IsValidMailAddress(CradIDAccess.mdb_Mail5) = True Then
                wStMail += CradIDAccess.mdb_Mail5
            Else
                wStMail += CreateMailAddress(CradIDAccess.mdb_Mail5)
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend6 = True Then
            If wStMail.Length <> 0 Then
                wStMail += ","
            End If
            If IsValidMailAddress(CradIDAccess.mdb_Mail6) = True Then
                wStMail += CradIDAccess.mdb_Mail6
            Else
                wStMail += CreateMailAddress(CradIDAccess.mdb_Mail6)
            End If
        End If

        ' The body is built the same way as in SendMail: the change lines followed by the
        ' configured body text.
        Dim wstr As String = wInOut + SystemMstAccess.mdb_MailCorrectionBody
        ' Host, port, credentials, sender, subject and body come from the same correction settings
        ' that SendMail uses.
        nonmail.SmtpSend(SystemMstAccess.mdb_MailCorrectionHost, _
                         SystemMstAccess.mdb_MailCorrectionPort, _
                         SystemMstAccess.mdb_MailCorrectionUser, _
                         SystemMstAccess.mdb_MailCorrectionPassword, _
                         SystemMstAccess.mdb_MailCorrectionAddress, _
                         wStMail, "", "", _
                         SystemMstAccess.mdb_MailCorrectionSubject, wstr, "", _
                         "LOGIN", True, "SSL")

        MessageBox.Show(" 訂正メールを配信しました。　", _
            "あんしんメール入退室配信ソフト")
    End Sub
    '****************************************************************************
    ''' <summary>
    ''' btnUpdate　クリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click
        Dim ws As String = ""

        Dim wCardID As String
        Dim wName As String
        Dim wTitle As String
        Dim wInTime As String
        Dim wOutTime As String

        '塾・教室マスタから、未設定項目がある場合は通知。
        If SystemMstAccess.mdb_SettingDate = "" Then
            ' An empty setup date stops the update before any time check, save or mail.
            MessageBox.Show("　メールを配信する為の環境が整っていません。" + vbCrLf + vbCrLf + _
                         "　初めに、塾・教室マスタ保守から必要な項目の設定をお願い致します。", _
                         "あんしんメール入退室配信ソフト")
            Exit Sub
        End If
        '入退室時間の確認
        Dim wInTime1 As String
        Dim wOutTime1 As String
        ' Each time becomes a four-digit "HHMM" text, with single digits padded, so 9:5 gives
        ' "0905". This fixed width lets the string comparison below order the times correctly.
        wInTime1 = Me.NumericInTimeHH.Text.PadLeft(2, "0"c) & Me.NumericInTimeMM.Text.PadLeft(2, "0"c)
        wOutTime1 = Me.NumericOutTimeHH.Text.PadLeft(2, "0"c) & Me.NumericOutTimeMM.Text.PadLeft(2, "0"c)
        ' "0000" stands for no time, so an exit time without an entry time is rejected.
        If wInTime1 = "0000" Then
            If Not wOutTime1 = "0000" Then
                MessageBox.Show("　退室時間が入室時間より前に変更されています。　", _
                                    "あんしんメール入退室配信ソフト")
                Exit Sub
            End If
        Else
            If Not wInTime1 = "0000" And Not wOutTime1 = "0000" Then
                ' Example: entry 9:05 and exit 8:30 give "0905" > "0830", so the update stops.
                ' Equal times pass.
                If wInTime1 > wOutTime1 Then
                    MessageBox.Show("　退室時間が入室時間より前に変更されています。　", _
                                                  "あんしんメール入退室配信ソフト")
                    Exit Sub
                End If
            End If
        End If

        ' Answering No leaves the record and the screen untouched.
        If MessageBox.Show( _
                            "　訂正メールを配信します。　宜しいですか？　　", _
                           "あんしんメール入退室配信ソフト", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button1) = DialogResult.No Then Exit Sub

        wCardID = TextCardID.Text
        wTitle = ""
        wInTime = ""
        wOutTime = ""
        ' With the name option on, the name carries the "さん" suffix; otherwise the mail lines
        ' carry no name.
        If SystemMstAccess.mdb_MailAddName = True Then
            wName = TextName.Text + "さん"
        Else
            wName = ""
        End If
        ' The entry lines replace ws while the exit lines append to it, so the mail holds at most
        ' one entry line followed by at most one exit line. wTitle ends as the last ticked box, so
        ' an entry correction together with an exit cancel reports the exit cancel title.
        If CheckInCancel.Checked = True Then
            ws = "入室取消　" + wName + vbCrLf
            ' A cancel clears the stored time in the record. wInTime and wOutTime stay empty for
            ' cancels and for unticked boxes.
            CradIDAccess.mdb_InRoom = ""
            wTitle = "入室取消"
            wInTime = ""
        End If
        If CheckInCorrection.Checked = True Then
            ws = "入室訂正　" + wName + "　" + NumericInTimeHH.Text.PadLeft(2, "0"c) + ":" + NumericInTimeMM.Text.PadLeft(2, "0"c) + "に、入室しました。" + vbCrLf
            ' Stored as "HH:MM:00", the same layout the lookups slice when loading, so hour 9 and
            ' minute 5 become "09:05:00".
            CradIDAccess.mdb_InRoom = NumericInTimeHH.Text.PadLeft(2, "0"c) + ":" + NumericInTimeMM.Text.PadLeft(2, "0"c) + ":00"
            wTitle = "入室訂正"
            wInTime = CradIDAccess.mdb_InRoom
        End If
        If CheckOutCancel.Checked = True Then
            ws = ws + "退室取消　" + wName + vbCrLf
            CradIDAccess.mdb_OutRoom = ""
            wTitle = "退室取消"
            wOutTime = ""
        End If
        If CheckOutCorrection.Checked = True Then
            ws = ws + "退室訂正　" + wName + "　" + NumericOutTimeHH.Text.PadLeft(2, "0"c) + ":" + NumericOutTimeMM.Text.PadLeft(2, "0"c) + "に、退室しました。" + vbCrLf
            CradIDAccess.mdb_OutRoom = NumericOutTimeHH.Text.PadLeft(2, "0"c) + ":" + NumericOutTimeMM.Text.PadLeft(2, "0"c) + ":00"
            wTitle = "退室訂正"
            wOutTime = CradIDAccess.mdb_OutRoom
        End If
        ' Mail goes out only when the record is saved; a failed save sends nothing.
        If Me.CradIDAccess.CardID_UpDate(Mode.Modify, Me.TextCardID.Text) Then
            'ＳＭＴＰポートが２５番・５８７番の場合
            Try
                ' Ports 25 and 587 go through SmtpClient, and every other port goes through
                ' SendMail465. Any exception from either sender is shown with its message, and the
                ' form stays open.
                If SystemMstAccess.mdb_MailCorrectionPort = 25 Or SystemMstAccess.mdb_MailCorrectionPort = 587 Then
                    SendMail(ws)
                Else
                    SendMail465(ws)
                End If
            Catch ex As Exception
                MessageBox.Show(" 訂正メールの配信に失敗しました。　" & ex.Message, "あんしんメール入退室配信ソフト")
            End Try
        End If
        ' The main form is told about the change whether or not the save and the mail succeeded,
        ' using the card ID taken before the save.
        MainForm.LabelNameColor(wCardID, wTitle, wInTime, wOutTime)

    End Sub
    '****************************************************************************
    ''' <summary>
    ''' btnClose　クリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
    '****************************************************************************
    ''' <summary>
    ''' 入室時間の活性化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RadioInChanged()
        ' The entry time boxes are editable only while Correction is ticked; a ticked cancel or an
        ' unticked box leaves them disabled.
        If CheckInCorrection.Checked = True Then
            NumericInTimeHH.Enabled = True
            NumericInTimeMM.Enabled = True
        Else
            NumericInTimeHH.Enabled = False
            NumericInTimeMM.Enabled = False
        End If
    End Sub
    '****************************************************************************
    ''' <summary>
    ''' CheckInCancel　クリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckInCancel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckInCancel.MouseClick
        ' MouseClick comes after the box has toggled, so the Checked values here are already the
        ' new ones. If Correction was ticked, it is cleared and the exit question is skipped;
        ' otherwise a newly ticked cancel on a record with a recorded exit asks whether to cancel
        ' the exit too.
        If CheckInCorrection.Checked = True Then
            CheckInCorrection.Checked = False
        ElseIf CheckInCancel.Checked = True Then
            If CradIDAccess.mdb_OutRoom <> "" Then
                If MessageBox.Show( _
                "　退室済です。　同時に、退室も取り消します。　宜しいですか？　　", _
                "あんしんメール入退室配信ソフト", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' Answering Yes ticks exit cancel and clears exit correction, so the two exit
                    ' boxes are never both ticked.
                    CheckOutCancel.Checked = True
                    CheckOutCorrection.Checked = False
                End If
            End If
        End If
        RadioInChanged()

    End Sub
    '****************************************************************************
    ''' <summary>
    ''' CheckInCorrection　クリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckInCorrection_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckInCorrection.MouseClick
        '取消区分クリア
        If CheckInCancel.Checked = True Then CheckInCancel.Checked = False
        ' Runs after Cancel has been cleared and Correction has toggled, so the entry boxes follow
        ' the new Correction state.
        RadioInChanged()
    End Sub
    '****************************************************************************
    ''' <summary>
    ''' 退室時間の活性化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RadioOutChanged()
        If CheckOutCorrection.Checked = True Then
            NumericOutTimeHH.Enabled = True
            NumericOutTimeMM.Enabled = True
        Else
            NumericOutTimeHH.Enabled = False
            NumericOutTimeMM.Enabled = False
        End If
    End Sub
    '****************************************************************************
    ''' <summary>
    ''' CheckOutCancel　クリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckOutCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckOutCancel.MouseDown
        '訂正区分クリア
        If CheckOutCorrection.Checked = True Then CheckOutCorrection.Checked = False
        ' MouseDown fires before the cancel box toggles. Because Correction is cleared first,
        ' RadioOutChanged always disables the exit time boxes here.
        RadioOutChanged()
    End Sub
    '****************************************************************************
    ''' <summary>
    ''' CheckOutCorrection　クリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckOutCorrection_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckOutCorrection.MouseDown, CheckOutCorrection.MouseClick
        '取り消し区分クリア
        If CheckOutCancel.Checked = True Then CheckOutCancel.Checked = False
        ' This handler runs on MouseDown and again on MouseClick, after Correction has toggled, so
        ' RadioOutChanged ends with the new state.
        RadioOutChanged()
    End Sub
End Class
