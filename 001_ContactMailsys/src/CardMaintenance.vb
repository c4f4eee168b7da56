''' <summary>
''' Maintains card records, each linking a card ID to a card number, a name, six mail addresses and
''' two send flags per address, and can send a registration mail to those addresses. Load reads the
''' system settings, and these decide whether the card ID comes from the reader button or is copied
''' from the card number. Entering a number or reading a card loads any existing record through
''' IdMstRead, which switches LabelMode between 登録 (new) and 修正 (edit). BtnUpdate_Click then
''' validates, saves through CradIDAccess and adds or updates the matching label on MainForm, while
''' BtnDel_Click removes both. LabelMode.Text and TextCardIDsv.Text act as shared state that decides
''' whether a save adds or modifies and which key it uses.
''' </summary>
Public Class CardMaintenance

#Region "プロパティー定義"

    ''' <summary>
    ''' Card reader wrapper used only by BtnCardRead_Click, which must call Pasori_Connect before
    ''' Polling and getIDm.
    ''' </summary>
    Dim felicalib As New modFelicaLib.CFelicaLib
    ''' <summary>
    ''' Acts as a one-record buffer shared by every handler: CardID_Get fills its mdb_ fields, the
    ''' handlers read them afterwards, and BtnUpdate_Click writes them back before adding or
    ''' updating. Mdb_Init is called after each save, delete and new so that a later lookup starts
    ''' from a cleared record.
    ''' </summary>
    Dim CradIDAccess As New SQLCardID() ''CardIDアクセスデータアクセスクラスの定義
    ''' <summary>
    ''' Filled in Load and filled again just before mailing; mdb_CardReader decides where the card
    ''' ID comes from, and the mdb_MailRegist fields drive both send paths.
    ''' </summary>
    Dim SystemMstAccess As New SQLSysTemMst()
#End Region


    ''' <summary>
    ''' Enter moves focus to the next control, and Shift+Enter moves it to the previous one, because
    ''' the forward argument is Not e.Shift. Ctrl+Enter is left alone. Tab-stop controls only are
    ''' used, nested containers are searched, and focus wraps at either end.
    ''' </summary>
    Private Sub CardMaintenance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.Return) Then
            If (e.Control = False) Then
                Me.SelectNextControl(Me.ActiveControl, Not e.Shift, True, True, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' If the settings cannot be read, the handler returns before Mdb_Init, so the reader controls
    ''' stay visible and the buffer is not initialised.
    ''' </summary>
    Private Sub CardMaintenance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If (SystemMstAccess.SystemMst_Get() = False) Then
            Exit Sub
        End If

        ' Without a reader, the ID box is hidden and TextCardNo_Validated fills it from the card
        ' number instead.
        If (SystemMstAccess.mdb_CardReader = False) Then
            Me.BtnCardRead.Visible = False
            Me.TextCardID.Visible = False
        End If

        CradIDAccess.Mdb_Init()
    End Sub
    Private Sub CardMaintenance_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Works together with the KeyDown handler: KeyDown moves the focus, and this handler
        ' swallows the matching carriage-return character.
        If e.KeyChar = Chr(Keys.Enter) Then ' エンターキーが押された時の処理
            e.Handled = True ' これを行わないとビープ音が鳴る
        End If
    End Sub
    ''' <summary>
    ''' Puts the form back into 登録 mode with every field blank and every flag off. A wMode of 0 also
    ''' clears the card number, and any other value keeps it; each caller here passes 0.
    ''' </summary>
    Private Sub FormInit_Sub(ByVal wMode As Integer)
        LabelMode.Text = "登録"

        Me.TextCardID.Text = ""
        If wMode = 0 Then
            Me.TextCardNo.Text = ""
        End If
        Me.TextName.Text = ""
        Me.TextMail1.Text = ""
        Me.TextMail2.Text = ""
        Me.TextMail3.Text = ""
        Me.TextMail4.Text = ""
        Me.TextMail5.Text = ""
        Me.TextMail6.Text = ""

        Me.CheckInOutMailSend1.Checked = False
        Me.CheckInOutMailSend2.Checked = False
        Me.CheckInOutMailSend3.Checked = False
        Me.CheckInOutMailSend4.Checked = False
        Me.CheckInOutMailSend5.Checked = False
        Me.CheckInOutMailSend6.Checked = False

        Me.CheckNoticeMailSend1.Checked = False
        Me.CheckNoticeMailSend2.Checked = False
        Me.CheckNoticeMailSend3.Checked = False
        Me.CheckNoticeMailSend4.Checked = False
        Me.CheckNoticeMailSend5.Checked = False
        Me.CheckNoticeMailSend6.Checked = False

        Me.TextCardNo.Focus()
        ' Clearing TextCardIDsv removes the marker that makes BtnUpdate_Click save under the card
        ' number instead of the card ID.
        Me.TextCardIDsv.Text = ""
    End Sub

    ''' <summary>
    ''' Looks up wID, which may be a card ID or a card number as the callers use it. It returns
    ''' False only when CardID_Get itself fails, and True whether or not a record was found. A
    ''' record counts as found when the buffer's mdb_CardID is non-empty. When nothing is found, the
    ''' fields already on the form are left as they are, so values typed in earlier stay in place.
    ''' </summary>
    Public Function IdMstRead(ByVal wID As String) As Boolean

        IdMstRead = True
        If (CradIDAccess.CardID_Get(wID) = False) Then
            IdMstRead = False
            Exit Function
        End If
        ' A found record fills every field and switches to 修正, which lets BtnDel_Click act and
        ' makes BtnUpdate_Click skip the duplicate-number rejection.
        If (CradIDAccess.mdb_CardID <> "") Then
            LabelMode.Text = "修正"
            Me.TextCardNo.Text = CradIDAccess.mdb_CardNo
            Me.TextName.Text = CradIDAccess.mdb_Name
            Me.TextMail1.Text = CradIDAccess.mdb_Mail1
            Me.TextMail2.Text = CradIDAccess.mdb_Mail2
            Me.TextMail3.Text = CradIDAccess.mdb_Mail3
            Me.TextMail4.Text = CradIDAccess.mdb_Mail4
            Me.TextMail5.Text = CradIDAccess.mdb_Mail5
            Me.TextMail6.Text = CradIDAccess.mdb_Mail6
            Me.CheckInOutMailSend1.Checked = CradIDAccess.mdb_InOutMailSend1
            Me.CheckInOutMailSend2.Checked = CradIDAccess.mdb_InOutMailSend2
            Me.CheckInOutMailSend3.Checked = CradIDAccess.mdb_InOutMailSend3
            Me.CheckInOutMailSend4.Checked = CradIDAccess.mdb_InOutMailSend4
            Me.CheckInOutMailSend5.Checked = CradIDAccess.mdb_InOutMailSend5
            Me.CheckInOutMailSend6.Checked = CradIDAccess.mdb_InOutMailSend6
            Me.CheckNoticeMailSend1.Checked = CradIDAccess.mdb_NoticeMailSend1
            Me.CheckNoticeMailSend2.Checked = CradIDAccess.mdb_NoticeMailSend2
            Me.CheckNoticeMailSend3.Checked = CradIDAccess.mdb_NoticeMailSend3
            Me.CheckNoticeMailSend4.Checked = CradIDAccess.mdb_NoticeMailSend4
            Me.CheckNoticeMailSend5.Checked = CradIDAccess.mdb_NoticeMailSend5
            Me.CheckNoticeMailSend6.Checked = CradIDAccess.mdb_NoticeMailSend6
        Else
            LabelMode.Text = "登録"
            ' When a number was entered but no record exists, the focus jumps to the name so that
            ' a new entry can continue.
            If (Me.TextCardNo.Text <> "") Then
                Me.TextName.Focus()
            End If
        End If
    End Function

    Private Sub TextCardNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextCardNo.KeyPress
        ' The char comparisons are ordinal, so only the characters 0 to 9 and Backspace get
        ' through; BtnUpdate_Click checks IsNumeric again when saving.
        If (e.KeyChar < "0" OrElse e.KeyChar > "9") AndAlso e.KeyChar <> ControlChars.Back Then
            ' 数字とバックスペースキー以外が押されたときはイベントをキャンセルする
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs after the focus leaves the number box. An empty number also empties the card ID. With a
    ''' reader, it does nothing more, because the ID comes from BtnCardRead_Click.
    ''' </summary>
    Private Sub TextCardNo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextCardNo.Validated

        If Me.TextCardNo.Text = "" Then
            TextCardID.Text = ""
        Else
            If SystemMstAccess.mdb_CardReader = False Then
                ' Without a reader, the number is used as the lookup key. If no record exists, the
                ' number itself becomes the card ID; for example, entering 123 with no record sets
                ' TextCardID to 123, so records made this way have a card ID equal to their
                ' number.
                If IdMstRead(TextCardNo.Text) = False Then
                    Exit Sub
                End If
                If CradIDAccess.mdb_CardID = "" Then
                    Me.TextCardID.Text = Me.TextCardNo.Text
                Else
                    Me.TextCardID.Text = CradIDAccess.mdb_CardID
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Left empty, so validation never cancels and Validated always follows.
    ''' </summary>
    Private Sub TextCardNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextCardNo.Validating
    End Sub


    Private Sub btnList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnList.Click
        ' Opens the list as a modeless window owned by this form, then returns the focus to the
        ' number box.
        CardIDList.Show(Me)
        TextCardNo.Focus()

    End Sub
    ''' <summary>
    ''' Reads a card and decides which stored record it belongs to. The connection is checked first,
    ''' and then a polled card's ID is placed in TextCardID.
    ''' </summary>
    Private Sub BtnCardRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCardRead.Click

        If felicalib.Pasori_Connect() = False Then
            MessageBox.Show("　カードリーダー未接続　カードリーダーの接続を確認して下さい。　", "あんしんメール入退室配信ソフト")
            Exit Sub
        End If

        If felicalib.Polling = True Then
            Me.TextCardID.Text = felicalib.getIDm
            Me.TextCardNo.Focus()
            ' A record saved without a reader has a card ID equal to its number, so this first
            ' tries the typed number as a key to find such a record.
            If CradIDAccess.CardID_Get(TextCardNo.Text) = False Then
                Exit Sub
            End If
            ' No record is stored under the number, so the record is looked up by the card's own
            ' ID, which either loads it or leaves the form in 登録 mode.
            If CradIDAccess.mdb_CardID = "" Then
                If IdMstRead(TextCardID.Text) = False Then
                    Exit Sub
                End If
            Else
                ' A record is stored under the number, so that record is loaded. TextCardIDsv then
                ' keeps the number, which makes BtnUpdate_Click save under the number and put the
                ' card's ID in place of the old one.
                If IdMstRead(TextCardNo.Text) = False Then
                    Exit Sub
                End If
                Me.TextCardIDsv.Text = Me.TextCardNo.Text
            End If
        Else
            ' Polling failed, so no card ID is set and the form stays unchanged.
            MessageBox.Show(" カードがセットされていません。", "あんしんメール入退室配信ソフト")
        End If
    End Sub

    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        ' An empty number box becomes "." just before the form closes.
        If Me.TextCardNo.Text = "" Then
            Me.TextCardNo.Text = "."
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' An empty or null address counts as valid, meaning no address. Any other address is valid
    ''' only when the MailAddress constructor accepts it: "a@b" passes, and "abc" fails with
    ''' FormatException. Other exception types are not caught here.
    ''' </summary>
    Public Shared Function IsValidMailAddress(ByVal address As String) As Boolean
        If String.IsNullOrEmpty(address) Then Return True
        Try
            Dim result As New System.Net.Mail.MailAddress(address)
        Catch ex As System.FormatException
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Checks run in a fixed order, and each failure shows a message, moves the focus to the field
    ''' at fault and stops. These checks are reader ID, number present, number numeric, name, the
    ''' six addresses, and then duplicates. The save runs only after every check passes.
    ''' </summary>
    Private Sub BtnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click
        Dim wID As String

        Try
            If SystemMstAccess.mdb_CardReader = True Then
                ' With a reader, a save is refused until BtnCardRead_Click has filled the card ID.
                If TextCardID.Text = "" Then
                    MessageBox.Show("　" & BtnCardRead.Text & "のボタンをクリックして下さい。　", "あんしんメール入退室配信ソフト")
                    Me.TextCardNo.Focus()
                    Exit Sub
                End If
            End If

            If TextCardNo.Text = "" Then
                MessageBox.Show(" 生徒№が入力されていません。　", "あんしんメール入退室配信ソフト")
                Me.TextCardNo.Focus()
                Exit Sub
            End If

            If Not IsNumeric(TextCardNo.Text) Then
                MessageBox.Show(" 生徒№に数値以外の値が入力されています。　", "あんしんメール入退室配信ソフト")
                Me.TextCardNo.Focus()
                Exit Sub
            End If

            If TextName.Text = "" Then
                MessageBox.Show(" 名前が入力さてれいません。　", "あんしんメール入退室配信ソフト")
                Me.TextName.Focus()
                Exit Sub
            End If
            ' A blank address forces both of its flags off, so a record never stores a send flag
            ' without an address. A non-empty address that fails the check is only questioned:
            ' answering Yes keeps it, and No is the default, so Enter returns to the field.
            If TextMail1.Text = "" Then
                Me.CheckInOutMailSend1.Checked = False
                Me.CheckNoticeMailSend1.Checked = False
            Else
                If Not IsValidMailAddress(TextMail1.Text) Then
                    If MessageBox.Show(" メールアドレス１は正しいですか？　", "あんしんメール入退室配信ソフト", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                        Me.TextMail1.Focus()
                        Exit Sub
                    End If
                End If
            End If

            If TextMail2.Text = "" Then
                Me.CheckInOutMailSend2.Checked = False
                Me.CheckNoticeMailSend2.Checked = False
            Else
                If Not IsValidMailAddress(TextMail2.Text) Then
                    If MessageBox.Show(" メールアドレス２は正しいですか？　", "あんしんメール入退室配信ソフト", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                        Me.TextMail2.Focus()
                        Exit Sub
                    End If
                End If
            End If

            If TextMail3.Text = "" Then
                Me.CheckInOutMailSend3.Checked = False
                Me.CheckNoticeMailSend3.Checked = False
            Else
                If Not IsValidMailAddress(TextMail3.Text) Then
                    If MessageBox.Show(" メールアドレス３は正しいですか？　", "あんしんメール入退室配信ソフト", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                        Me.TextMail3.Focus()
                        Exit Sub
                    End If
                End If
            End If

            If TextMail4.Text = "" Then
                Me.CheckInOutMailSend4.Checked = False
                Me.CheckNoticeMailSend4.Checked = False
            Else
                If Not IsValidMailAddress(TextMail4.Text) Then
                    If MessageBox.Show(" メールアドレス４は正しいですか？　", "あんしんメール入退室配信ソフト", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                        Me.TextMail4.Focus()
                        Exit Sub
                    End If
                End If
            End If

            If TextMail5.Text = "" Then
                Me.CheckInOutMailSend5.Checked = False
                Me.CheckNoticeMailSend5.Checked = False
            Else
                If Not IsValidMailAddress(TextMail5.Text) Then
                    If MessageBox.Show(" メールアドレス５は正しいですか？　", "あんしんメール入退室配信ソフト", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                        Me.TextMail5.Focus()
                        Exit Sub
                    End If
                End If
            End If

            If TextMail6.Text = "" Then
                Me.CheckInOutMailSend6.Checked = False
                Me.CheckNoticeMailSend6.Checked = False
            Else
                If Not IsValidMailAddress(TextMail6.Text) Then
                    If MessageBox.Show(" メールアドレス６は正しいですか？　", "あんしんメール入退室配信ソフト", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                        Me.TextMail6.Focus()
                        Exit Sub
                    End If
                End If
            End If


            ' A duplicate number is rejected only in 登録 mode, because in 修正 mode the match is the
            ' record being edited. If CardNO_Chek returns False, this check is skipped and the
            ' save goes on.
            If CradIDAccess.CardNO_Chek(Me.TextCardNo.Text) Then
                If CradIDAccess.dim_RecCnt = 0 Then
                Else
                    If Me.LabelMode.Text = "登録" Then
                        MessageBox.Show(" 重複エラー　入力のカード№は既に登録されています。　", "あんしんメール入退室配信ソフト")
                        Me.TextCardNo.Focus()
                        Exit Sub
                    End If
                End If
            End If

            ' The save key is TextCardID in the normal case, and the card number when
            ' BtnCardRead_Click found the record under its number.
            If Me.TextCardIDsv.Text = "" Then
                wID = Me.TextCardID.Text
            Else
                wID = Me.TextCardNo.Text
            End If

            ' Loads the buffer fresh under that key and then overwrites it with the form's values;
            ' the mdb_CardID from the lookup decides whether to add or update.
            If (CradIDAccess.CardID_Get(wID) = True) Then
                CradIDAccess.mdb_CardNo = Me.TextCardNo.Text
                CradIDAccess.mdb_Name = Me.TextName.Text()
                CradIDAccess.mdb_Mail1 = Me.TextMail1.Text
                CradIDAccess.mdb_Mail2 = Me.TextMail2.Text
                CradIDAccess.mdb_Mail3 = Me.TextMail3.Text
                CradIDAccess.mdb_Mail4 = Me.TextMail4.Text
                CradIDAccess.mdb_Mail5 = Me.TextMail5.Text
                CradIDAccess.mdb_Mail6 = Me.TextMail6.Text
                CradIDAccess.mdb_InOutMailSend1 = Me.CheckInOutMailSend1.Checked
                CradIDAccess.mdb_InOutMailSend2 = Me.CheckInOutMailSend2.Checked
                CradIDAccess.mdb_InOutMailSend3 = Me.CheckInOutMailSend3.Checked
                CradIDAccess.mdb_InOutMailSend4 = Me.CheckInOutMailSend4.Checked
                CradIDAccess.mdb_InOutMailSend5 = Me.CheckInOutMailSend5.Checked
                CradIDAccess.mdb_InOutMailSend6 = Me.CheckInOutMailSend6.Checked
                CradIDAccess.mdb_NoticeMailSend1 = Me.CheckNoticeMailSend1.Checked
                CradIDAccess.mdb_NoticeMailSend2 = Me.CheckNoticeMailSend2.Checked
                CradIDAccess.mdb_NoticeMailSend3 = Me.CheckNoticeMailSend3.Checked
                CradIDAccess.mdb_NoticeMailSend4 = Me.CheckNoticeMailSend4.Checked
                CradIDAccess.mdb_NoticeMailSend5 = Me.CheckNoticeMailSend5.Checked
                CradIDAccess.mdb_NoticeMailSend6 = Me.CheckNoticeMailSend6.Checked
                ' No stored record exists, so a new one is added under the current card ID.
                If CradIDAccess.mdb_CardID = "" Then
                    CradIDAccess.CardID_Add(Me.TextCardID.Text)
                Else
                    If Me.TextCardIDsv.Text = "" Then
                        ' A normal edit updates the record under its own card ID.
                        CradIDAccess.CardID_UpDate(Mode.Modify, Me.TextCardID.Text)
                    Else
                        ' The record found under the card number gets the newly read card ID and
                        ' is updated under the number, with 1 as the mode argument.
                        CradIDAccess.mdb_CardID = Me.TextCardID.Text
                        CradIDAccess.CardID_UpDate(1, Me.TextCardNo.Text)
                    End If
                End If
            Else
                ' The lookup failed and has shown its error, so nothing was stored.
                Exit Sub
            End If
            ' MainForm's labels are placed on a grid. wLabel_iy runs from 0 to 9 and then wraps to
            ' 0 while wLabel_ix moves on. For example, ix=2, iy=9 becomes ix=3, iy=0 after an add,
            ' and ix=2, iy=4 becomes ix=2, iy=5.
            If Me.LabelMode.Text = "登録" Then
                MainForm.LabelNameAdd(9, MainForm.wLabel_ix, MainForm.wLabel_iy, Me.TextCardID.Text, Me.TextName.Text, "", "")
                If (MainForm.wLabel_iy = 9) Then
                    MainForm.wLabel_iy = 0
                    MainForm.wLabel_ix = MainForm.wLabel_ix + 1
                Else
                    MainForm.wLabel_iy = MainForm.wLabel_iy + 1
                End If
            Else
                ' Passes TextCardIDsv as the third argument; it is empty unless the record was
                ' found under its card number.
                MainForm.LabelNameUpdate(Me.TextCardID.Text, Me.TextName.Text, Me.TextCardIDsv.Text)
            End If
            ' Only reached after a save, so the form and buffer are cleared for the next entry.
            Call FormInit_Sub(0)    ''Form_Initデータクリア

            CradIDAccess.Mdb_Init()

        Catch ex As Exception
            MessageBox.Show(" 重複エラー　入力のカード№は既に登録されています。　" & ex.Message, "あんしんメール入退室配信ソフト")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Acts only in 修正 mode, which means after a record was loaded; in 登録 mode the click does
    ''' nothing and shows no message. Here Yes is the default button. The record and MainForm's
    ''' label are both removed by TextCardID, and then the form and buffer are reset.
    ''' </summary>
    Private Sub BtnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDel.Click

        Try
            If LabelMode.Text = "修正" Then
                If MessageBox.Show("　　指定の生徒マスタを削除します。　宜しいですか？　　", "あんしんメール入退室配信ソフト", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                    CradIDAccess.CardID_Del(TextCardID.Text)
                    MainForm.LabelDelete(Me.TextCardID.Text)
                    Call FormInit_Sub(0)    ''Form_Initデータクリア

                    CradIDAccess.Mdb_Init()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("　生徒マスタの削除に失敗しました。　", ex.Message & "あんしんメール入退室配信ソフト")
            Exit Sub
        End Try
    End Sub

    Private Sub BtnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnNew.Click
        ' Drops the current entry without saving and clears the buffer, so the next lookup starts
        ' fresh.
        Call FormInit_Sub(0)    ''Form_Initデータクリア

        CradIDAccess.Mdb_Init()

    End Sub
    Public Shared Function CreateMailAddress(ByVal address As String) As String
        'メールアドレスに|:などの記号を入れるために、""で括る対応
        Dim mailAddress() As String = address.Split(New Char() {"@"c}, 2)
        ' An address without "@" reaches no one, so it gives no recipient.
        If mailAddress.Length < 2 Then Return ""
        Return """" & mailAddress(0) & """@" & mailAddress(1)

    End Function

    ''' <summary>
    ''' Sends the registration mail through SmtpClient on the configured host and port, with the
    ''' sender taken from the settings. Any failure while building or sending, including a sender
    ''' address that will not parse, ends in the failure message and sends nothing.
    ''' </summary>
    Private Sub SendMail()
        Dim mm As New System.Net.Mail.MailMessage()
        Dim sc As System.Net.Mail.SmtpClient

        Try
            '送信元のアドレス(日本語表示名も設定可)と件名を指定
            mm.From = New System.Net.Mail.MailAddress(SystemMstAccess.mdb_MailRegistAddress)
            ' An address that passes the check is added as is. An address that fails but contains
            ' "@" is added in its quoted form, which the collection parses again and may still
            ' reject, leading to the catch below. An address without "@" is skipped.
            If Me.TextMail1.Text <> "" Then
                If IsValidMailAddress(TextMail1.Text) Then
                    mm.To.Add(New System.Net.Mail.MailAddress(TextMail1.Text))
                ElseIf TextMail1.Text.Contains("@") Then
                    mm.To.Add(CreateMailAddress(TextMail1.Text))
                End If
            End If

            If Me.TextMail2.Text <> "" Then
                If IsValidMailAddress(TextMail2.Text) Then
                    mm.To.Add(New System.Net.Mail.MailAddress(TextMail2.Text))
                ElseIf TextMail2.Text.Contains("@") Then
                    mm.To.Add(CreateMailAddress(TextMail2.Text))
                End If
            End If

            If Me.TextMail3.Text <> "" Then
                If IsValidMailAddress(TextMail3.Text) Then
                    mm.To.Add(New System.Net.Mail.MailAddress(TextMail3.Text))
                ElseIf TextMail3.Text.Contains("@") Then
                    mm.To.Add(CreateMailAddress(TextMail3.Text))
                End If
            End If

            If Me.TextMail4.Text <> "" Then
                If IsValidMailAddress(TextMail4.Text) Then
                    mm.To.Add(New System.Net.Mail.MailAddress(TextMail4.Text))
                ElseIf TextMail4.Text.Contains("@") Then
                    mm.To.Add(CreateMailAddress(TextMail4.Text))
                End If
            End If

            If Me.TextMail5.Text <> "" Then
                If IsValidMailAddress(TextMail5.Text) Then
                    mm.To.Add(New System.Net.Mail.MailAddress(TextMail5.Text))
                ElseIf TextMail5.Text.Contains("@") Then
                    mm.To.Add(CreateMailAddress(TextMail5.Text))
                End If
            End If

            If Me.TextMail6.Text <> "" Then
                If IsValidMailAddress(TextMail6.Text) Then
                    mm.To.Add(New System.Net.Mail.MailAddress(TextMail6.Text))
                ElseIf TextMail6.Text.Contains("@") Then
                    mm.To.Add(CreateMailAddress(TextMail6.Text))
                End If
            End If

            mm.Subject = SystemMstAccess.mdb_MailRegistSubject
            ' The body starts with the entered name and a greeting line, then a blank line, then
            ' the configured body text.
            mm.Body = Me.TextName.Text + "さんのお家の方へ" & vbCrLf & vbCrLf & SystemMstAccess.mdb_MailRegistBody

            'メールの優先度を設定
            mm.Priority = System.Net.Mail.MailPriority.High

            '(ステータス「配信完了」、「配信遅延」、「配信失敗」時に送信者に通知する設定)
            mm.DeliveryNotificationOptions = (System.Net.Mail.DeliveryNotificationOptions.OnSuccess Or System.Net.Mail.DeliveryNotificationOptions.OnFailure Or System.Net.Mail.DeliveryNotificationOptions.Delay)

            sc = New System.Net.Mail.SmtpClient
            sc.Host = SystemMstAccess.mdb_MailRegistHost
            sc.Port = SystemMstAccess.mdb_MailRegistPort

            '(認証設定)
            sc.Credentials = New System.Net.NetworkCredential(SystemMstAccess.mdb_MailRegistUser, SystemMstAccess.mdb_MailRegistPassword)

            sc.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network
            ' SmtpClient with EnableSsl first connects in plain text and then upgrades the session
            ' with STARTTLS, which fits the ports that route here.
            sc.EnableSsl = True

            'SmtpClientオブジェクトを使ってメールを送信する
            sc.Send(mm)
            mm.Dispose()
            MessageBox.Show(" 登録完了メールを配信しました。　", "あんしんメール入退室配信ソフト")

        Catch ex As Exception
            MessageBox.Show("　登録完了メール配信に失敗しました。　" & ex.Message, "あんしんメール入退室配信ソフト")
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Sends the same mail through NonMailClass.SmtpSend, which takes every recipient as one
    ''' comma-separated string. Unlike SendMail, any address that fails the check goes through
    ''' CreateMailAddress, whether or not it contains "@".
    ''' </summary>
    Private Sub SendMail465()
        Dim wSmtp As NonMailNet.NonMailClass = New NonMailNet.NonMailClass
        Dim wMailAddress As String
        Dim wMailMessage As String

        Try
            wMailAddress = ""
            ' Separators are added only once the list is non-empty, so blank fields add nothing:
            ' "a@b", "" and "c@d" give "a@b,c@d".
            If Me.TextMail1.Text <> "" Then
                If IsValidMailAddress(Me.TextMail1.Text) Then
                    wMailAddress = Me.TextMail1.Text
                Else

                    wMailAddress = CreateMailAddress(Me.TextMail1.Text)
                End If
            End If
            If Me.TextMail2.Text <> "" Then
                If wMailAddress.Length <> 0 Then
                    wMailAddress = wMailAddress & ","
                End If

                If IsValidMailAddress(Me.TextMail2.Text) Then
                    wMailAddress = wMailAddress & Me.TextMail2.Text
                Else

                    wMailAddress = wMailAddress & CreateMailAddress(Me.TextMail2.Text)

                End If

            End If
            If Me.TextMail3.Text <> "" Then
                If wMailAddress.Length <> 0 Then
                    wMailAddress = wMailAddress & ","
                End If

                If IsValidMailAddress(Me.TextMail3.Text) Then
                    wMailAddress = wMailAddress & Me.TextMail3.Text
                Else

                    wMailAddress = wMailAddress & CreateMailAddress(Me.TextMail3.Text)
                End If
            End If
            If Me.TextMail4.Text <> "" Then
                If wMailAddress.Length <> 0 Then
                    wMailAddress = wMailAddress & ","
                End If
                If IsValidMailAddress(Me.TextMail4.Text) Then
                    wMailAddress = wMailAddress & Me.TextMail4.Text
                Else

                    wMailAddress = wMailAddress & CreateMailAddress(Me.TextMail4.Text)
                End If
            End If
            If Me.TextMail5.Text <> "" Then
                If wMailAddress.Length <> 0 Then
                    wMailAddress = wMailAddress & ","
                End If
                If IsValidMailAddress(Me.TextMail5.Text) Then
                    wMailAddress = wMailAddress & Me.TextMail5.Text
                Else

                    wMailAddress = wMailAddress & CreateMailAddress(Me.TextMail5.Text)
                End If
            End If
            If Me.TextMail6.Text <> "" Then
                If wMailAddress.Length <> 0 Then
                    wMailAddress = wMailAddress & ","
                End If
                If IsValidMailAddress(Me.TextMail6.Text) Then
                    wMailAddress = wMailAddress & Me.TextMail6.Text
                Else

                    wMailAddress = wMailAddress & CreateMailAddress(Me.TextMail6.Text)
                End If
            End If

            ' Uses the same body as SendMail.
            wMailMessage = Me.TextName.Text + "さんのお家の方へ" & vbCrLf & vbCrLf & SystemMstAccess.mdb_MailRegistBody

            ' Passes the configured host, port, user, password and sender, followed by the
            ' recipient list, the subject and the body.
            Call wSmtp.SmtpSend(SystemMstAccess.mdb_MailRegistHost, SystemMstAccess.mdb_MailRegistPort, _
                                SystemMstAccess.mdb_MailRegistUser, SystemMstAccess.mdb_MailRegistPassword, _
                                SystemMstAccess.mdb_MailRegistAddress, _
                                wMailAddress, "", "", SystemMstAccess.mdb_MailRegistSubject, wMailMessage, "", "LOGIN", True, "SSL")

            MessageBox.Show(" 登録完了メールを配信しました。　", "あんしんメール入退室配信ソフト")

        Catch ex As Exception
            MessageBox.Show("　登録完了メール配信に失敗しました。　" & ex.Message, "あんしんメール入退室配信ソフト")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Sends the registration mail for what is on screen now, whether or not it has been saved. An
    ''' empty mdb_SettingDate is taken to mean the mail settings were never configured. The
    ''' all-blank check looks only at the six addresses. Confirmation defaults to No.
    ''' </summary>
    Private Sub BtnMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnMail.Click

        If (SystemMstAccess.mdb_SettingDate = "") Then
            MessageBox.Show("　メールを配信する為の環境が整っていません。" & vbCrLf & vbCrLf & _
                            "　初めに、塾・教室マスタ保守から必要な項目の設定をお願い致します。", "あんしんメール入退室配信ソフト")
            Exit Sub
        End If

        If (Me.TextMail1.Text = "" And Me.TextMail2.Text = "" And Me.TextMail3.Text = "" And _
            Me.TextMail4.Text = "" And Me.TextMail5.Text = "" And Me.TextMail6.Text = "") Then
            MessageBox.Show("　　名前又は、メールアドレスが入力されていません。　", "あんしんメール入退室配信ソフト")
            Exit Sub
        End If

        If (MessageBox.Show("　　登録完了メールを配信します。　宜しいですか？　　", "あんしんメール入退室配信ソフト", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes) Then
            Exit Sub
        End If

        ' The settings are read again so that a change made elsewhere is used; if reading fails,
        ' the form closes.
        If (SystemMstAccess.SystemMst_Get() = False) Then
            Me.Close()
            Exit Sub
        End If


        ' Ports 25 and 587 use SendMail, and any other configured port, 465 included, uses
        ' SendMail465.
        If SystemMstAccess.mdb_MailRegistPort = 25 Or SystemMstAccess.mdb_MailRegistPort = 587 Then
            SendMail()
        Else
            SendMail465()
        End If

    End Sub
End Class
