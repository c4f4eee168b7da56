Imports NonMailNet

''' <summary>SmtpSend, PopRecv and PopData as a caller uses them, against the mail-server stand-in.</summary>
<Collection("mail")>
Public Class NonMailClassTests
    Private ReadOnly M As MailFixture
    ''' <summary>
    ''' Builds the expected Base64 of encoded header words and decodes the body bytes of a kept
    ''' message.
    ''' </summary>
    Private Shared ReadOnly Jis As Encoding = Encoding.GetEncoding("ISO-2022-JP")

    Public Sub New(fixture As MailFixture)
        M = fixture
    End Sub

    Private Function Attachment() As String
        ' Random(7) gives the same bytes on every run; b(300) holds 301 bytes, enough for several
        ' Base64 lines.
        Dim pth As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName & ".bin")
        Dim b(300) As Byte
        Call New Random(7).NextBytes(b)
        File.WriteAllBytes(pth, b)
        Return pth
    End Function

    ''' <summary>Lines that start with a dot (a lone one twice) and a dot run mid-line.</summary>
    Private Const MailText As String = "山田さんが入室しました。" & vbCrLf & "." & vbCrLf & "." & vbCrLf & ".以上..."

    Private Sub SendPlain(subj As String, Optional fils As String = "")
        ' Sends one display-named sender, two To addresses (one with a Japanese display name), one
        ' Cc and one Bcc, using AUTH LOGIN on the plain SMTP port.
        Call New NonMailClass().SmtpSend("localhost", MailFixture.Smtp, MailFixture.User, MailFixture.Pass, "塾 <school@localhost>",
                                         "to1@example.com, 保護者 <to2@example.com>", "cc1@example.com", "bcc1@example.com",
                                         subj, MailText, fils, "LOGIN")
    End Sub

    <Fact>
    Public Sub SmtpSend_DeliversWholeMessage()
        Dim att As String = Attachment()
        SendPlain("ｱﾝｼﾝﾒｰﾙ", att)
        Dim mail As String = M.LastMail
        ' Every recipient, the Bcc included, reaches the envelope.
        For Each a As String In {"to1", "to2", "cc1", "bcc1"}
            Assert.Contains("X-Envelope-To: <" & a & "@example.com>", mail)
        Next
        ' Splitting on "bcc1@" gives one piece more than the number of occurrences, so exactly one
        ' means the Bcc address appears only in its envelope line and never as a header.
        Assert.Equal(1, mail.Split({"bcc1@"}, StringSplitOptions.None).Length - 1)
        Assert.Contains("Subject: =?ISO-2022-JP?B?" & Convert.ToBase64String(Jis.GetBytes("ｱﾝｼﾝﾒｰﾙ")) & "?=", mail)
        ' The To header folds after the comma with CRLF and a tab, and the encoded display name is
        ' joined to its address with no space.
        Assert.Contains("To: <to1@example.com>," & vbCrLf & vbTab & "=?ISO-2022-JP?B?" & Convert.ToBase64String(Jis.GetBytes("保護者")) & "?=<to2@example.com>", mail)
        Assert.Contains("Cc: <cc1@example.com>", mail)
        ' LastMail reads as ASCII, so turning the text back into bytes and decoding ISO-2022-JP
        ' recovers the Japanese body, including the lone-dot lines as written.
        Assert.Contains(MailText & vbCrLf, Jis.GetString(Encoding.ASCII.GetBytes(mail)))
        ' The first blank line after the attachment's Content-Disposition ends the part headers;
        ' +4 skips that CRLF CRLF.
        Dim s As Integer = mail.IndexOf(vbCrLf & vbCrLf, mail.IndexOf("Content-Disposition: attachment;")) + 4
        ' The Base64 runs up to the CRLF before the next boundary; FromBase64String ignores the
        ' line breaks inside it.
        Assert.Equal(File.ReadAllBytes(att), Convert.FromBase64String(mail.Substring(s, mail.IndexOf(vbCrLf & "--", s) - s)))
    End Sub

    <Theory>
    <InlineData(False, "AUTO", MailFixture.Smtp, "LOGIN")>
    <InlineData(True, "TLS", MailFixture.Smtp, "PLAIN")>
    <InlineData(True, "SSL", MailFixture.Smtps, "CRAM-MD5")>
    Public Sub SmtpSend_EachTlsModeAndAuth(sslf As Boolean, sslt As String, port As Integer, auth As String)
        Dim subj As String = "mode " & sslt & " " & auth
        Call New NonMailClass().SmtpSend("localhost", port, MailFixture.User, MailFixture.Pass, "school@localhost", "to@example.com", "", "",
                                         subj, "body", "", auth, sslf, sslt)
        ' An ASCII subject goes out unencoded, so the exact header line followed by CRLF appears.
        Assert.Contains("Subject: " & subj & vbCrLf, M.LastMail)
    End Sub

    <Fact>
    Public Sub SmtpSend_WrongPasswordThrowsAtAuthStep()
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(
            Sub() Call New NonMailClass().SmtpSend("localhost", MailFixture.Smtp, MailFixture.User, "wrong", "school@localhost",
                                                   "to@example.com", "", "", "s", "b", "", "LOGIN"))
        ' 535 is SMTP's authentication-failed reply; the message carries the AUTH step and the
        ' server's reply.
        Assert.StartsWith("AUTH LOGINエラー(3):535", ex.Message)
    End Sub

    <Fact>
    Public Sub PopRecv_UserPassStatAndApopRetr()
        SendPlain("pop")
        ' The count of kept files is the number of the newest message, used for STAT and RETR.
        Dim n As Integer = Directory.GetFiles(M.Folder, "*.eml").Length
        Dim stat As String = New NonMailClass().PopRecv("localhost", MailFixture.Pop, MailFixture.User, MailFixture.Pass, "STAT")
        ' STAT's reply is "+OK", the message count, then the total size.
        Assert.Matches("^\+OK " & n & " \d+\r\n$", stat)
        Dim retr As String = New NonMailClass().PopRecv("localhost", MailFixture.Pops, MailFixture.User, MailFixture.Pass, "RETR " & n, True, True)
        Assert.StartsWith("+OK", retr)
        Assert.Contains("Subject: pop" & vbCrLf, retr)
        ' The raw reply is returned whole, ending with the body's last line, a blank line and the
        ' terminating lone dot.
        Assert.EndsWith("以上..." & vbCrLf & vbCrLf & "." & vbCrLf, retr)
    End Sub

    <Fact>
    Public Sub PopRecv_ErrRepliesThrow()
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(
            Sub() Call New NonMailClass().PopRecv("localhost", MailFixture.Pop, MailFixture.User, MailFixture.Pass, "RETR 99999"))
        ' Errors read as the command, "エラー:", then the server's -ERR line; a wrong password fails
        ' at PASS.
        Assert.StartsWith("RETR 99999エラー:-ERR", ex.Message)
        ex = Assert.ThrowsAny(Of Exception)(
            Sub() Call New NonMailClass().PopRecv("localhost", MailFixture.Pop, MailFixture.User, "wrong", "STAT"))
        Assert.StartsWith("PASSエラー:-ERR", ex.Message)
    End Sub

    <Fact>
    Public Sub PopData_PlainIso2022JpMail()
        SendPlain("入室のお知らせ")
        Dim mc As New NonMailClass
        Dim retr As String = mc.PopRecv("localhost", MailFixture.Pop, MailFixture.User, MailFixture.Pass, "RETR " & Directory.GetFiles(M.Folder, "*.eml").Length)
        Dim fadr As String = "", tadr As String = "", cadr As String = "", subj As String = "", body As String = "", fils As String = "", pths As String = ""
        ' PopData fills the ByRef strings passed in.
        mc.PopData(retr, fadr, tadr, cadr, subj, body, fils, pths)
        ' Spaces between a display name and its address are dropped, so "塾 <school@localhost>"
        ' comes back as "塾<school@localhost>".
        Assert.Equal("塾<school@localhost>", fadr)
        Assert.Equal("<to1@example.com>,保護者<to2@example.com>", tadr)
        Assert.Equal("<cc1@example.com>", cadr)
        Assert.Equal("入室のお知らせ", subj)
        Assert.Equal(MailText & vbCrLf, body)
        Assert.Equal("", fils)
    End Sub

    <Fact>
    Public Sub PopData_QuotedPrintableBody()
        ' The "=" ending the first body line is a soft break, so "=E3=81=93=E3=82=93=" and the
        ' next line join into こんにちは; "=3D" decodes to "=", while "+" and "%41" stay as they are.
        Dim mail As String = "+OK" & vbCrLf & "From: a@example.com" & vbCrLf & "Subject: =?UTF-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes("件名")) & "?=" & vbCrLf &
            "Content-Type: text/plain; charset=""utf-8""" & vbCrLf & "Content-Transfer-Encoding: quoted-printable" & vbCrLf & vbCrLf &
            "=E3=81=93=E3=82=93=" & vbCrLf & "=E3=81=AB=E3=81=A1=E3=81=AF a=3Db c+d %41" & vbCrLf & "." & vbCrLf
        Dim fadr As String = "", tadr As String = "", cadr As String = "", subj As String = "", body As String = "", fils As String = "", pths As String = ""
        Call New NonMailClass().PopData(mail, fadr, tadr, cadr, subj, body, fils, pths)
        Assert.Equal("件名", subj)
        ' The terminating dot line is not part of the body.
        Assert.Equal("こんにちは a=b c+d %41", body)
    End Sub

    <Fact>
    Public Sub PopData_MultipartWritesAttachment()
        Dim att As String = Attachment()
        SendPlain("添付", att)
        Dim mc As New NonMailClass
        Dim retr As String = mc.PopRecv("localhost", MailFixture.Pop, MailFixture.User, MailFixture.Pass, "RETR " & Directory.GetFiles(M.Folder, "*.eml").Length)
        Dim fadr As String = "", tadr As String = "", cadr As String = "", subj As String = "", body As String = "", fils As String = "", pths As String = ""
        mc.PopData(retr, fadr, tadr, cadr, subj, body, fils, pths)
        Assert.Equal("添付", subj)
        Assert.Contains("山田さんが入室しました。", body)
        ' fils gets the sender's file name, while pths points to the written copy, which keeps the
        ' .bin extension and the same bytes.
        Assert.Equal(Path.GetFileName(att), fils)
        Assert.Equal(".bin", Path.GetExtension(pths))
        Assert.Equal(File.ReadAllBytes(att), File.ReadAllBytes(pths))
    End Sub
End Class
