' Sends a notice e-mail, typed into the subject and body boxes, to each family whose card row has
' a notice flag set, to one family picked in the address combo box, or as a test to an address
' typed by the user. On load the form fills the subject, body and name option from the system
' master settings and lists each flagged card row in the combo box. The send button checks the
' inputs and then loops over all card rows or handles one card. Each path fills the shared
' wMailAddress array before calling one of two senders, picked by the SMTP port. The senders read
' that array, the radio buttons and the SMTP settings to build the recipients and send.
Imports System.Windows.Forms
Imports System.Data.SqlServerCe

Public Class NoticeMailSend
    ''' <summary>
    ''' Source of the card rows: the cursor used by the all-families loop and the combo list, and
    ''' the per-card fields filled by CardNO_Chek.
    ''' </summary>
    Dim CradIDAccess As New SQLCardID
    ''' <summary>
    ''' Holds the SMTP host, port, user, password, sender address and default texts that the senders
    ''' read; NoticeMailSend_Load fills it through SystemMst_Get.
    ''' </summary>
    Dim SystemMstAccess As New SQLSysTemMst
    ''' <summary>
    ''' Slots 1 to 6 hold the addresses of one family for the send in progress; slot 0 is cleared
    ''' but never read. The send paths refill the array before each SendMail or SendMail465 call, so
    ''' its content only holds for that one send.
    ''' </summary>
    Dim wMailAddress(6) As String

    ''' <summary>
    ''' An empty or null address counts as valid, so callers test for "" first. Any other text is
    ''' valid only if the MailAddress constructor parses it without a FormatException.
    ''' </summary>
    Public Shared Function IsValidMailAddress(ByVal address As String) As Boolean
        If String.IsNullOrEmpty(address) Then
            Return True
        End If
        Try
            Dim ma As New System.Net.Mail.MailAddress(address)
        Catch ex As FormatException
            Return False
        End Try
        Return True
    End Function
    Public Shared Function CreateMailAddress(ByVal address As String) As String
        Dim split() As String

        ' The split makes at most two parts, so any later "@" stays in the domain part. An address
        ' with no "@" leaves one part and reaches no one, so it gives no recipient.
        split = address.Split(New Char() {"@"c}, 2)
        If split.Length < 2 Then Return ""
        Return """" & split(0) & """@" & split(1)
    End Function
    ''' <summary>
    ''' Builds and sends the message through SmtpClient. In "TEST" mode the only recipient is an
    ''' address typed by the user, and an empty or malformed entry returns False. In any other mode
    ''' the recipients come from wMailAddress. Apart from those two test cases it returns True or
    ''' throws, so callers must catch send errors.
    ''' </summary>
    Public Function SendMail(ByVal wMod As String, ByVal wName As String) As Boolean
        Dim wRet As Boolean
        Dim wMail As System.Net.Mail.MailMessage
        Dim client As System.Net.Mail.SmtpClient
        Dim TOaddress As String

        wRet = True
        wMail = New System.Net.Mail.MailMessage
        wMail.From = New System.Net.Mail.MailAddress(SystemMstAccess.mdb_MailContactAddress)
        ' Any mode text other than "TEST" sends to the stored addresses.
        If wMod = "TEST" Then
            ' The form is taken off top-most while the input box is open, so the box can show in
            ' front of it.
            Me.TopMost = False
            TOaddress = InputBox("　テスト送信先のメールアドレスを入力して下さい。　" & vbCrLf & vbCrLf & "　件名、本文のイメージが確認出来ます。 ", "あんしんメール入退室配信ソフト")
            Me.TopMost = True
            If TOaddress = "" Then
                MessageBox.Show(" キャンセル又は、送信先のメールアドレスが入力されていません。　", "あんしんメール入退室配信ソフト")
                wRet = False
                ' Exit Function leaves the return value unassigned, and a Boolean function then
                ' returns False.
                Exit Function
            End If
            If IsValidMailAddress(TOaddress) = False Then
                MessageBox.Show(" テスト送信先のメールアドレスの形式が違います。　", "あんしんメール入退室配信ソフト")
                Me.TextMailSubject.Focus()
                wRet = False
                Exit Function
            End If
            wMail.[To].Add(New System.Net.Mail.MailAddress(TOaddress))
        Else
            ' A slot goes straight in if it parses. Otherwise, if it has an "@", it is added in
            ' its quoted form. A slot with no "@" adds no recipient.
            If wMailAddress(1) <> "" Then
                If IsValidMailAddress(wMailAddress(1)) = True Then
                    wMail.[To].Add(New System.Net.Mail.MailAddress(wMailAddress(1)))
                ElseIf wMailAddress(1).Contains("@") Then
                    wMail.[To].Add(CreateMailAddress(wMailAddress(1)))
                End If
            End If
            ' Slots 2 to 6 are read only when all addresses are chosen. In single-address mode the
            ' send paths have already moved the first filled slot into slot 1 and cleared the
            ' rest.
            If RadioAllMail.Checked = True Then
                If wMailAddress(2) <> "" Then
                    If IsValidMailAddress(wMailAddress(2)) = True Then
                        wMail.[To].Add(New System.Net.Mail.MailAddress(wMailAddress(2)))
                    ElseIf wMailAddress(2).Contains("@") Then
                        wMail.[To].Add(CreateMailAddress(wMailAddress(2)))
                    End If
                End If
                If wMailAddress(3) <> "" Then
                    If IsValidMailAddress(wMailAddress(3)) = True Then
                        wMail.[To].Add(New System.Net.Mail.MailAddress(wMailAddress(3)))
                    ElseIf wMailAddress(3).Contains("@") Then
                        wMail.[To].Add(CreateMailAddress(wMailAddress(3)))
                    End If
                End If
                If wMailAddress(4) <> "" Then
                    If IsValidMailAddress(wMailAddress(4)) = True Then
                        wMail.[To].Add(New System.Net.Mail.MailAddress(wMailAddress(4)))
                    ElseIf wMailAddress(4).Contains("@") Then
                        wMail.[To].Add(CreateMailAddress(wMailAddress(4)))
                    End If
                End If
                If wMailAddress(5) <> "" Then
                    If IsValidMailAddress(wMailAddress(5)) = True Then
                        wMail.[To].Add(New System.Net.Mail.MailAddress(wMailAddress(5)))
                    ElseIf wMailAddress(5).Contains("@") Then
                        wMail.[To].Add(CreateMailAddress(wMailAddress(5)))
                    End If
                End If
                If wMailAddress(6) <> "" Then
                    If IsValidMailAddress(wMailAddress(6)) = True Then
                        wMail.[To].Add(New System.Net.Mail.MailAddress(wMailAddress(6)))
                    ElseIf wMailAddress(6).Contains("@") Then
                        wMail.[To].Add(CreateMailAddress(wMailAddress(6)))
                    End If
                End If
            End If
        End If
        wMail.Subject = TextMailSubject.Text
        ' When the name option is on, the body starts with the family name and an honorific on a
        ' line of its own.
        If CheckMailAddName.Checked = True Then
            wMail.Body = wName & "さん" & vbCrLf & TextMailBody.Text
        Else
            wMail.Body = TextMailBody.Text
        End If
        wMail.Priority = System.Net.Mail.MailPriority.High
        ' Asks the server for delivery status notices on success, failure and delay.
        wMail.DeliveryNotificationOptions = System.Net.Mail.DeliveryNotificationOptions.OnSuccess Or _
                                            System.Net.Mail.DeliveryNotificationOptions.OnFailure Or _
                                            System.Net.Mail.DeliveryNotificationOptions.Delay
        client = New System.Net.Mail.SmtpClient()
        client.Host = SystemMstAccess.mdb_MailContactHost
        ' CInt throws if the stored port is not numeric, and the caller's Catch reports the error.
        client.Port = CInt(SystemMstAccess.mdb_MailContactPort)
        client.Credentials = New System.Net.NetworkCredential(SystemMstAccess.mdb_MailContactUser, SystemMstAccess.mdb_MailContactPassword)
        client.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network
        ' Ports 25 and 587 reach this sender; with EnableSsl, SmtpClient upgrades the plain
        ' connection with STARTTLS.
        client.EnableSsl = True
        client.Send(wMail)
        wMail.Dispose()
        Return wRet
    End Function
    ''' <summary>
    ''' Same recipient and body rules as SendMail, but the recipients are joined into one
    ''' comma-separated string. The message goes out through NonMailClass.SmtpSend with the stored
    ''' SMTP settings. The MailMessage built here only gets its From set, and SmtpSend receives the
    ''' sender address directly.
    ''' </summary>
    Public Function SendMail465(ByVal wMod As String, ByVal wName As String) As Boolean
        Dim Nonmail As New NonMailNet.NonMailClass
        Dim wRet As Boolean
        Dim wMail As System.Net.Mail.MailMessage
        Dim wMailTo As String
        Dim wBody As String
        Dim TOaddress As String

        wMailTo = ""
        wRet = True
        wMail = New System.Net.Mail.MailMessage
        wMail.From = New System.Net.Mail.MailAddress(SystemMstAccess.mdb_MailContactAddress)
        If wMod = "TEST" Then
            Me.TopMost = False
            TOaddress = InputBox("　テスト送信先のメールアドレスを入力して下さい。　" & vbCrLf & vbCrLf & "　件名、本文のイメージが確認出来ます。 ", "あんしんメール入退室配信ソフト")
            Me.TopMost = True
            If TOaddress = "" Then
                MessageBox.Show(" キャンセル又は、送信先のメールアドレスが入力されていません。　", "あんしんメール入退室配信ソフト")
                wRet = False
                Exit Function
            End If
            If IsValidMailAddress(TOaddress) = False Then
                MessageBox.Show(" テスト送信先のメールアドレスの形式が違います。　", "あんしんメール入退室配信ソフト")
                Me.TextMailSubject.Focus()
                wRet = False
                Exit Function
            End If
            ' A typed test address becomes the whole recipient string.
            wMailTo = TOaddress
        Else
            ' Unlike SendMail, a slot that fails parsing always goes through CreateMailAddress, so
            ' one with no "@" adds "". For example, if slot 1 is "x" and slot 2 is "y@z", the
            ' string is "y@z".
            If wMailAddress(1) <> "" Then
                If IsValidMailAddress(wMailAddress(1)) = True Then
                    wMailTo = wMailAddress(1)
                Else
                    wMailTo = CreateMailAddress(wMailAddress(1))
                End If
            End If
            If RadioAllMail.Checked = True Then
                If wMailAddress(2) <> "" Then
                    ' The comma goes in before the slot is added, and only if something is already
                    ' in the string. For example, slots 1 and 3 give "a@b,c@d".
                    If wMailTo.Length <> 0 Then wMailTo = wMailTo & ","
                    If IsValidMailAddress(wMailAddress(2)) = True Then
                        wMailTo = wMailTo & wMailAddress(2)
                    Else
                        wMailTo = wMailTo & CreateMailAddress(wMailAddress(2))
                    End If
                End If
                If wMailAddress(3) <> "" Then
                    If wMailTo.Length <> 0 Then wMailTo = wMailTo & ","
                    If IsValidMailAddress(wMailAddress(3)) = True Then
                        wMailTo = wMailTo & wMailAddress(3)
                    Else
                        wMailTo = wMailTo & CreateMailAddress(wMailAddress(3))
                    End If
                End If
                If wMailAddress(4) <> "" Then
                    If wMailTo.Length <> 0 Then wMailTo = wMailTo & ","
                    If IsValidMailAddress(wMailAddress(4)) = True Then
                        wMailTo = wMailTo & wMailAddress(4)
                    Else
                        wMailTo = wMailTo & CreateMailAddress(wMailAddress(4))
                    End If
                End If
                If wMailAddress(5) <> "" Then
                    If wMailTo.Length <> 0 Then wMailTo = wMailTo & ","
                    If IsValidMailAddress(wMailAddress(5)) = True Then
                        wMailTo = wMailTo & wMailAddress(5)
                    Else
                        wMailTo = wMailTo & CreateMailAddress(wMailAddress(5))
                    End If
                End If
                If wMailAddress(6) <> "" Then
                    If wMailTo.Length <> 0 Then wMailTo = wMailTo & ","
                    If IsValidMailAddress(wMailAddress(6)) = True Then
                        wMailTo = wMailTo & wMailAddress(6)
                    Else
                        wMailTo = wMailTo & CreateMailAddress(wMailAddress(6))
                    End If
                End If
            End If
        End If
        If CheckMailAddName.Checked = True Then
            wBody = wName & "さん" & vbCrLf & TextMailBody.Text
        Else
            wBody = TextMailBody.Text
        End If
        ' The recipient string can be empty if no slot yields an address.
        Nonmail.SmtpSend(SystemMstAccess.mdb_MailContactHost, _
                        CInt(SystemMstAccess.mdb_MailContactPort), _
                        SystemMstAccess.mdb_MailContactUser, _
                        SystemMstAccess.mdb_MailContactPassword, _
                        SystemMstAccess.mdb_MailContactAddress, _
                        wMailTo, _
                        "", _
                        "", _
                        TextMailSubject.Text, _
                        wBody, _
                        "", _
                        "LOGIN", _
                        True, "SSL")
        Return wRet
    End Function
    ''' <summary>
    ''' Sends one message per card row with at least one notice flag set. Each message goes to that
    ''' row's flagged addresses, or only the first of them in single-address mode. The flag columns
    ''' are read as text and converted with CType, which accepts "True"/"False" or numeric text. If
    ''' there are no rows it returns without any message. An exception from a send leaves the loop
    ''' and goes to the caller's handler, so rows after it are not sent.
    ''' </summary>
    Private Sub SendAllAddress()
        Dim rs As SqlCeDataReader
        Dim i As Integer
        Dim j As Integer

        rs = CradIDAccess.CardIDNext_Read()
        If rs.Read() = False Then
            rs.Close()
            Exit Sub
        End If
        Do
            If (CType(rs("NoticeMailSend1").ToString, Boolean)) Or _
               (CType(rs("NoticeMailSend2").ToString, Boolean)) Or _
               (CType(rs("NoticeMailSend3").ToString, Boolean)) Or _
               (CType(rs("NoticeMailSend4").ToString, Boolean)) Or _
               (CType(rs("NoticeMailSend5").ToString, Boolean)) Or _
               (CType(rs("NoticeMailSend6").ToString, Boolean)) Then
                ' Slots are cleared per row, so the addresses of one family never carry over to
                ' the next.
                For i = 0 To 6
                    wMailAddress(i) = ""
                Next
                If CType(rs("NoticeMailSend1").ToString, Boolean) Then wMailAddress(1) = rs("Mail1").ToString
                If CType(rs("NoticeMailSend2").ToString, Boolean) Then wMailAddress(2) = rs("Mail2").ToString
                If CType(rs("NoticeMailSend3").ToString, Boolean) Then wMailAddress(3) = rs("Mail3").ToString
                If CType(rs("NoticeMailSend4").ToString, Boolean) Then wMailAddress(4) = rs("Mail4").ToString
                If CType(rs("NoticeMailSend5").ToString, Boolean) Then wMailAddress(5) = rs("Mail5").ToString
                If CType(rs("NoticeMailSend6").ToString, Boolean) Then wMailAddress(6) = rs("Mail6").ToString
                ' Single-address mode keeps the first filled slot. For example, if slots 1 and 2
                ' are empty and slot 3 is x@y, slot 1 becomes x@y and slots 2 to 6 are cleared.
                If RadioMail1.Checked = True Then
                    If wMailAddress(1) = "" Then wMailAddress(1) = wMailAddress(2)
                    If wMailAddress(1) = "" Then wMailAddress(1) = wMailAddress(3)
                    If wMailAddress(1) = "" Then wMailAddress(1) = wMailAddress(4)
                    If wMailAddress(1) = "" Then wMailAddress(1) = wMailAddress(5)
                    If wMailAddress(1) = "" Then wMailAddress(1) = wMailAddress(6)
                    For j = 2 To 6
                        wMailAddress(j) = ""
                    Next
                End If
                ' Ports 25 and 587 go through SendMail, any other port through SendMail465. In
                ' "Send" mode both return True unless they throw, so an exception, not the return
                ' value, ends the loop.
                If SystemMstAccess.mdb_MailContactPort = 25 Or SystemMstAccess.mdb_MailContactPort = 587 Then
                    If SendMail("Send", rs("Name").ToString) = False Then
                        Exit Do
                    End If
                ElseIf SendMail465("Send", rs("Name").ToString) = False Then
                    Exit Do
                End If
            End If
        Loop While rs.Read()
        rs.Close()
        ' This message is shown after the loop ends, whether or not any row had a flag set.
        MessageBox.Show(" お知らせメールを配信しました。　", "あんしんメール入退室配信ソフト")
    End Sub
    ''' <summary>
    ''' Sends to the one family chosen in the combo box, with the same address rules as
    ''' SendAllAddress. If the card is not found it returns silently. If the lookup leaves no card
    ''' number it shows an error. The success message is shown only after a send returns True.
    ''' </summary>
    Private Sub Send1HomeAddress()
        Dim searchScanNo As String
        Dim i As Integer

        For i = 0 To 6
            wMailAddress(i) = ""
        Next
        ' Each combo item starts with the card number padded to four digits, so the first four
        ' characters give the number back. For example, "0012" becomes 12 through Val and then
        ' "12". Text shorter than four characters makes Substring throw, and BtnSend_Click reports
        ' that.
        searchScanNo = CType(Val(ComboAddress.Text.Substring(0, 4)), String)
        If CradIDAccess.CardNO_Chek(searchScanNo) = True Then
            If CradIDAccess.mdb_CardNo <> "" Then
                If CradIDAccess.mdb_NoticeMailSend1 Then wMailAddress(1) = CradIDAccess.mdb_Mail1
                If CradIDAccess.mdb_NoticeMailSend2 Then wMailAddress(2) = CradIDAccess.mdb_Mail2
                If CradIDAccess.mdb_NoticeMailSend3 Then wMailAddress(3) = CradIDAccess.mdb_Mail3
                If CradIDAccess.mdb_NoticeMailSend4 Then wMailAddress(4) = CradIDAccess.mdb_Mail4
                If CradIDAccess.mdb_NoticeMailSend5 Then wMailAddress(5) = CradIDAccess.mdb_Mail5
                If CradIDAccess.mdb_NoticeMailSend6 Then wMailAddress(6) = CradIDAccess.mdb_Mail6
                If RadioMail1.Checked = True Then
                    If wMailAddress(1) = "" Then wMailAddress(1) = wMailAddress(2)
                    If wMailAddress(1) = "" Then wMailAddress(1) = wMailAddress(3)
                    If wMailAddress(1) = "" Then wMailAddress(1) = wMailAddress(4)
                    If wMailAddress(1) = "" Then wMailAddress(1) = wMailAddress(5)
                    If wMailAddress(1) = "" Then wMailAddress(1) = wMailAddress(6)
                    For i = 2 To 6
                        wMailAddress(i) = ""
                    Next
                End If
                ' The sender is picked by port as in SendAllAddress.
                If SystemMstAccess.mdb_MailContactPort = 25 Or SystemMstAccess.mdb_MailContactPort = 587 Then
                    If SendMail("Send", CradIDAccess.mdb_Name) = False Then
                        Exit Sub
                    End If
                Else
                    If SendMail465("Send", CradIDAccess.mdb_Name) = False Then
                        Exit Sub
                    End If
                End If
            Else
                MessageBox.Show(" 配信アドレス取得エラー。　", "あんしんメール入退室配信ソフト")
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        MessageBox.Show(" お知らせメールを配信しました。　", "あんしんメール入退室配信ソフト")

    End Sub
    ''' <summary>
    ''' Checks, in order, that a target, a subject and a body are set. Index 0 is the all-families
    ''' item that ComboAddress_Set adds first, and any other index is one card. Errors from either
    ''' path are shown with the exception text.
    ''' </summary>
    Private Sub BtnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSend.Click

        If ComboAddress.Text = "" Then
            MessageBox.Show(" 配信先対象が指定されていません。　", "あんしんメール入退室配信ソフト")
            TextMailSubject.Focus()
            Exit Sub
        End If
        If TextMailSubject.Text = "" Then
            MessageBox.Show(" 件名が入力されていません。　", "あんしんメール入退室配信ソフト")
            TextMailSubject.Focus()
            Exit Sub
        End If
        If TextMailBody.Text = "" Then
            MessageBox.Show(" 本文が入力されていません。　", "あんしんメール入退室配信ソフト")
            TextMailSubject.Focus()
            Exit Sub
        End If
        Try
            If ComboAddress.SelectedIndex = 0 Then
                SendAllAddress()
            Else
                Send1HomeAddress()
            End If
        Catch ex As Exception
            MessageBox.Show(" お知らせメールの配信に失敗しました。　" & ex.Message, "あんしんメール入退室配信ソフト")
        End Try
    End Sub
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
    Private Sub BtnTstInMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTstInMail.Click

        ' Test sends are refused until the system master has a setting date. The message tells the
        ' user to set up the school master first.
        If SystemMstAccess.mdb_SettingDate = "" Then
            MessageBox.Show("　メールを配信する為の環境が整っていません。" & vbCrLf & vbCrLf & "　初めに、塾・教室マスタ保守から必要な項目の設定をお願い致します。", "あんしんメール入退室配信ソフト")
            Exit Sub
        End If
        If TextMailSubject.Text = "" Then
            MessageBox.Show(" 件名が入力されていません。　", "あんしんメール入退室配信ソフト")
            TextMailSubject.Focus()
            Exit Sub
        End If
        If TextMailBody.Text = "" Then
            MessageBox.Show(" 本文が入力されていません。　", "あんしんメール入退室配信ソフト")
            TextMailSubject.Focus()
            Exit Sub
        End If
        ' The placeholder name shows where the family name goes when the name option is on. The
        ' test goes by the port as the sends do.
        Try
            ' The If operator evaluates only the branch it picks, so exactly one sender runs. The
            ' success message shows only on True, so a cancelled or malformed test address shows
            ' just the sender's own message.
            If If(SystemMstAccess.mdb_MailContactPort = 25 Or SystemMstAccess.mdb_MailContactPort = 587, _
                  SendMail("TEST", "○○○○"), SendMail465("TEST", "○○○○")) = True Then
                MessageBox.Show(" テストメールを配信しました。　", "あんしんメール入退室配信ソフト")
            End If
        Catch ex As Exception
            MessageBox.Show(" テストメールの配信に失敗しました。　" & ex.Message, "あんしんメール入退室配信ソフト")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the target combo box. The all-families item comes first, then one item per card row
    ''' with a notice flag set, laid out as the padded card number, two spaces and the name, which
    ''' Send1HomeAddress parses back. If there are no card rows the list stays empty.
    ''' </summary>
    Private Sub ComboAddress_Set()
        Dim rs As SqlCeDataReader

        rs = CradIDAccess.CardIDNext_Read()
        If rs.Read() = False Then
            rs.Close()
            Exit Sub
        End If
        Me.ComboAddress.Items.Add("お知らせ登録した全てのお家")
        Do
            If (CType(rs("NoticeMailSend1").ToString, Boolean)) Or _
               (CType(rs("NoticeMailSend2").ToString, Boolean)) Or _
               (CType(rs("NoticeMailSend3").ToString, Boolean)) Or _
               (CType(rs("NoticeMailSend4").ToString, Boolean)) Or _
               (CType(rs("NoticeMailSend5").ToString, Boolean)) Or _
               (CType(rs("NoticeMailSend6").ToString, Boolean)) Then
                Me.ComboAddress.Items.Add(rs("CardNo").ToString.PadLeft(4, "0"c) & "  " & rs("Name").ToString & "さん　のお家")
            End If
        Loop While rs.Read()
        rs.Close()
        With ComboAddress
            ' Item 0 always exists here, because the all-families item is added before the loop.
            .Text = .GetItemText(.Items(0))
        End With
    End Sub
    ''' <summary>
    ''' Loads the system master, fills the subject, body and name option from it, then builds the
    ''' target list. The SMTP fields that the senders read come from this load.
    ''' </summary>
    Private Sub NoticeMailSend_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If SystemMstAccess.SystemMst_Get() = False Then
            Me.Close()
        End If
        TextMailSubject.Text = SystemMstAccess.mdb_MailContactSubject
        TextMailBody.Text = SystemMstAccess.mdb_MailContactBody
        ' The stored name option is converted with CType, so it must be text that converts to a
        ' Boolean.
        CheckMailAddName.Checked = CType(SystemMstAccess.mdb_MailAddName, Boolean)
        ComboAddress_Set()
    End Sub
End Class
