' Sends mail over SMTP and fetches mail over POP3 using raw TcpClient sockets, optionally wrapped
' in an SslStream, and splits a fetched message into sender, recipients, subject, body and
' attachment files. SmtpSend runs the whole SMTP dialogue: greeting, EHLO, optional STARTTLS,
' AUTH, MAIL FROM, RCPT TO, then DATA with headers, body and base64 attachments, and QUIT. Every
' SMTP exchange goes through SMTP_WriteAndRead, which writes a command and reads until the final
' reply line is complete. PopRecv logs in with USER/PASS or APOP, sends one caller-supplied
' command and returns the raw reply, which PopData can then decode with POP_GetValue, POP_Base64
' and POP_QuotedPrintable, saving attachments into a per-instance temp folder through
' POP_WriteFile. Both public entry points share LASTTIC, so a new connection waits until CONWSEC
' milliseconds have passed since the previous connection on the same instance closed.
Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Net.Mail
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text.RegularExpressions

''' <summary>
''' Holds settings read by every call (timeouts, CHARSET) and state carried from call to call
''' (LASTTIC, PTHSSEC, TEMPFLD), so a value changed on the instance affects all later SmtpSend and
''' PopRecv calls.
''' </summary>
Public Class NonMailClass

    ' Smtp, Pop, SSL
    Public TOTMSEC As Integer = 20000 '20sec - Timeout ms1 (Connect ~ First Receiv)
    ''' <summary>
    ''' Both SmtpSend and PopRecv switch the socket timeouts to this value once login is done, for
    ''' the phase that moves message data.
    ''' </summary>
    Public TOTMSE2 As Integer = 60000 '60sec - Timeout ms2 (2nd ~)
    ''' <summary>
    ''' Minimum gap between one connection closing and the next opening. With 5000 and a previous
    ''' close 2000 ms ago, the next call sleeps 3000 ms.
    ''' </summary>
    Public CONWSEC As Integer = 5000  ' 5sec - Waiting ms (Last Connnect)

    ' Smtp
    Public CHARSET As String = "ISO-2022-JP" 'I.ANSI-J.1968 U.ISO-8859-1 U.UTF-8 A.US-ASCII X.Windows-1252
    ''' <summary>
    ''' Set at the start of each SmtpSend from CHARSET: "7bit" for ISO-2022-JP, UTF-7 and US-ASCII,
    ''' "8bit" for any other name. It is written as the body's Content-Transfer-Encoding and also
    ''' selects the body branch.
    ''' </summary>
    Private CHARBIT As String

    ' Pop
    Private TEMPFLD As String
    ''' <summary>
    ''' Counter behind attachment file names. POP_WriteFile increments it before each write and
    ''' wraps it from 99999999 back to 1, so the first saved file is 00000001 plus the extension.
    ''' </summary>
    Private PTHSSEC As Integer = 0
    ''' <summary>
    ''' Tick count (100 ns units) taken when the last connection closed; read by the wait at the
    ''' start of SmtpSend and PopRecv.
    ''' </summary>
    Private LASTTIC As Long = 0

    ''' <summary>
    ''' Gives each instance its own folder under the system temp path, named "Non_" plus a random
    ''' file name.
    ''' </summary>
    Public Sub New()
        TEMPFLD = System.IO.Path.GetTempPath & "Non_" & System.IO.Path.GetRandomFileName
        ' Errors from CreateDirectory are ignored here, so any problem with the folder only shows
        ' when POP_WriteFile opens a file in it.
        Try
            System.IO.Directory.CreateDirectory(TEMPFLD)
        Catch ex As Exception
        End Try
    End Sub

    '----------------------------------------------------------------------------
    ' SMTP 送信
    Public Sub SmtpSend(serv As String, port As Integer, user As String, pass As String, _
                        fadr As String, tadr As String, cadr As String, badr As String, _
                        subj As String, body As String, fils As String, Optional auth As String = "AUTO", _
                        Optional sslf As Boolean = False, Optional sslt As String = "AUTO")
        ' Declared as Object so it can hold either a NetworkStream or an SslStream. Its Write,
        ' Read, Flush and AuthenticateAsClient calls are late-bound, which requires Option Strict
        ' Off.
        Dim ServerStream As Object = Nothing
        Dim Client As TcpClient = Nothing

        Try
            '-------------------------------------------------------------
            ' Connect - TCP

            Dim nowlast As Long
            ' Ticks divided by 10000 gives elapsed milliseconds, which are taken modulo 100000 and
            ' subtracted from CONWSEC. Elapsed 2000 gives 3000 and a sleep. Elapsed 7000 gives
            ' -2000 and no sleep.
            nowlast = Math.Round(Me.CONWSEC - ((DateAndTime.Now.Ticks - LASTTIC) / 10000) Mod 100000)
            If nowlast > 0 Then
                System.Threading.Thread.Sleep(nowlast)
            End If

            Client = New TcpClient()

            ' Picks the transfer-encoding label from CHARSET, compared case-insensitively. For
            ' example "utf-8" gives "8bit".
            If Me.CHARSET.ToUpper = "ISO-2022-JP" Or _
               Me.CHARSET.ToUpper = "UTF-7" Or _
               Me.CHARSET.ToUpper = "US-ASCII" Then
                Me.CHARBIT = "7bit"
            Else
                Me.CHARBIT = "8bit"
            End If

            ' With SSL requested and sslt empty or AUTO, port 465 means implicit SSL from the
            ' first byte, and any other port (for example 587) means STARTTLS after the first
            ' EHLO.
            sslt = sslt.ToUpper
            If sslf = True AndAlso (sslt = "" Or sslt = "AUTO") Then
                If port = 465 Then sslt = "SSL" Else sslt = "TLS"
            End If

            Client.Connect(serv, port)
            ' The timeouts are set after Connect, so they bound reads and writes only, not the
            ' connect attempt itself.
            Client.ReceiveTimeout = Me.TOTMSEC
            Client.SendTimeout = Me.TOTMSEC

            ' In implicit SSL mode the TLS handshake happens before the greeting is read, and the
            ' server certificate is checked against the name in serv.
            If sslf = True And sslt = "SSL" Then
                ServerStream = New System.Net.Security.SslStream(Client.GetStream())
                ServerStream.AuthenticateAsClient(serv)
            Else
                ServerStream = Client.GetStream()
            End If

            Dim res As String
            Dim reg As String
            Dim ehlo As String
            Dim addr As String, nam As String
            Dim fadd As String
            Dim adrs() As String

            '-------------------------------------------------------------
            ' Greeting Check

            res = SMTP_WriteAndRead(ServerStream, "", True)
            ' IndexOf("2") <> 0 means the reply must begin with the digit 2. "220 ready" passes,
            ' while "554 ..." or an empty reply raises an exception with the reply text.
            If res.IndexOf("2") <> 0 Then
                Throw New Exception("SMTPサーバー接続エラー:" & res)
            End If

            ' EHLO
            reg = System.Net.Dns.GetHostName
            ' Builds the EHLO name from the local host name: underscores become hyphens, any name
            ' with characters other than letters, digits and hyphens is replaced by "PcName", and
            ' a fixed domain suffix is appended. For example "MY_PC" becomes "MY-PC" plus the
            ' suffix.
            If reg Is Nothing Then reg = ""
            reg = reg.Replace("_", "-")
            If System.Text.RegularExpressions.Regex.IsMatch(reg, "^[a-zA-Z0-9-]+$") = False Then reg = ""
            If reg = "" Then reg = "PcName"
            reg = reg & ".sender.example"
            res = SMTP_WriteAndRead(ServerStream, "EHLO " & reg & vbCrLf, True)
            If res.IndexOf("2") <> 0 Then
                Throw New Exception("EHLOエラー:" & res)
            End If
            ' The full multi-line EHLO reply is kept, because SMTP_EHLO_Check scans it later for
            ' the advertised AUTH mechanisms.
            ehlo = res

            '-------------------------------------------------------------
            ' STARTTLS

            If sslf = True And sslt = "TLS" Then
                ' STARTTLS must succeed with a 2xx reply before anything secret is sent. Any other
                ' reply aborts the send.
                res = SMTP_WriteAndRead(ServerStream, "STARTTLS" & vbCrLf, True)
                If res.IndexOf("2") <> 0 Then
                    Throw New Exception("STARTTLSエラー:" & res)
                Else
                    ' The new SslStream wraps the same underlying NetworkStream, so the plain
                    ' stream object is replaced and never used again.
                    ServerStream = New System.Net.Security.SslStream(Client.GetStream())
                    ServerStream.AuthenticateAsClient(serv)
                End If

                ' EHLO
                res = SMTP_WriteAndRead(ServerStream, "EHLO " & reg & vbCrLf, True)
                If res.IndexOf("2") <> 0 Then
                    Throw New Exception("EHLOエラー:" & res)
                End If
                ehlo = res
            End If

            '-------------------------------------------------------------
            ' AUTH (LOGIN, PLAIN, CRAM-MD5)

            auth = auth.ToUpper
            ' Automatic selection runs only when a user name is given. It prefers LOGIN, then
            ' PLAIN, then CRAM-MD5. If none is advertised, auth stays AUTO and the mail is sent
            ' without authentication.
            If user <> "" AndAlso (auth = "" Or auth = "AUTO") Then
                If SMTP_EHLO_Check(ehlo, "LOGIN") = True Then
                    auth = "LOGIN"
                ElseIf SMTP_EHLO_Check(ehlo, "PLAIN") = True Then
                    auth = "PLAIN"
                ElseIf SMTP_EHLO_Check(ehlo, "CRAM-MD5") = True Then
                    auth = "CRAM-MD5"
                End If
            End If

            ' An explicit mechanism (LOGIN, PLAIN or CRAM-MD5) runs even when user is empty. Any
            ' other value matches no branch and skips authentication.
            If auth = "" Or auth = "AUTO" Then
                '処理無し

            ElseIf auth = "LOGIN" Then
                res = SMTP_WriteAndRead(ServerStream, "AUTH LOGIN" & vbCrLf, True)
                ' A reply beginning with 502 skips the rest of this mechanism and the send
                ' continues unauthenticated. Any other reply must begin with 2 or 3, normally 334.
                If res.IndexOf("502") <> 0 Then
                    If res.IndexOf("2") <> 0 And res.IndexOf("3") <> 0 Then
                        Throw New Exception("AUTH LOGINエラー(1):" & res)
                    End If
                    ' User name and password are each sent as plain base64 of their CHARSET bytes.
                    ' hank=True forces encoding even for pure ASCII text.
                    res = SMTP_WriteAndRead(ServerStream, SMTP_Base64(user, 0, True) & vbCrLf, True)
                    If res.IndexOf("2") <> 0 And res.IndexOf("3") <> 0 Then
                        Throw New Exception("AUTH LOGINエラー(2):" & res)
                    End If
                    res = SMTP_WriteAndRead(ServerStream, SMTP_Base64(pass, 0, True) & vbCrLf, True)
                    If res.IndexOf("2") <> 0 And res.IndexOf("3") <> 0 Then
                        Throw New Exception("AUTH LOGINエラー(3):" & res)
                    End If
                End If

            ElseIf auth = "PLAIN" Then
                res = SMTP_WriteAndRead(ServerStream, "AUTH PLAIN" & vbCrLf, True)
                If res.IndexOf("502") <> 0 Then
                    If res.IndexOf("2") <> 0 And res.IndexOf("3") <> 0 Then
                        Throw New Exception("AUTH PLAINエラー(1):" & res)
                    End If
                    ' The PLAIN string is authorization id, user id and password joined by NUL
                    ' characters, with user filling both id fields. For example "u" and "p" give
                    ' "u", NUL, "u", NUL, "p" before base64 encoding.
                    Dim plain As String = user & Chr(0) & user & Chr(0) & pass
                    res = SMTP_WriteAndRead(ServerStream, SMTP_Base64(plain, 0, True) & vbCrLf, True)
                    If res.IndexOf("2") <> 0 And res.IndexOf("3") <> 0 Then
                        Throw New Exception("AUTH PLAINエラー(2):" & res)
                    End If
                End If

            ElseIf auth = "CRAM-MD5" Then
                res = SMTP_WriteAndRead(ServerStream, "AUTH CRAM-MD5" & vbCrLf, True)
                If res.IndexOf("502") <> 0 Then
                    If res.IndexOf("2") <> 0 And res.IndexOf("3") <> 0 Then
                        Throw New Exception("AUTH CRAM-MD5エラー(1):" & res)
                    End If
                    ' CRAM-MD5 expects a reply like "334 <base64 challenge>". The text after the
                    ' first space is decoded, keyed with the password through SMTP_CreateCRAM_MD5,
                    ' and "user hexdigest" is sent back in base64. If the reply has no space, only
                    ' "user " is sent.
                    Dim plat As String = user & " "
                    Dim posi As Integer = res.IndexOf(" ")
                    If posi >= 0 Then
                        Dim data() As Byte = Convert.FromBase64String(res.Substring(posi + 1))
                        plat = plat & SMTP_CreateCRAM_MD5(data, pass)
                    End If
                    res = SMTP_WriteAndRead(ServerStream, SMTP_Base64(plat, 0, True) & vbCrLf, True)
                    If res.IndexOf("2") <> 0 And res.IndexOf("3") <> 0 Then
                        Throw New Exception("AUTH CRAM-MD5エラー(2):" & res)
                    End If
                End If
            End If

            '-------------------------------------------------------------
            ' MAIL FROM - 1 FromAddr 

            fadr = fadr.Trim()
            ' MailAddress accepts either a bare address or "Name <address>" and throws
            ' FormatException for invalid input. Only the bare address goes into the envelope, and
            ' the display name is read again later for the From header.
            Dim addsFadr As New MailAddress(fadr)
            fadd = addsFadr.Address
            res = SMTP_WriteAndRead(ServerStream, "MAIL FROM:<" & fadd & ">" & vbCrLf, True)
            If res.IndexOf("2") <> 0 Then
                Throw New Exception("MAIL FROMエラー:" & res)
            End If

            '-------------------------------------------------------------
            ' RCPT TO - 2 ToAddr

            tadr = tadr.Replace(";", ",")
            ' Semicolons and commas both separate addresses. Empty pieces are skipped, so two
            ' addresses followed by a trailing semicolon give three elements with the last one
            ' ignored.
            adrs = Split(tadr, ",")
            Dim iToa As Integer
            ' Every recipient must get a 2xx reply. One rejected address aborts the whole send
            ' before DATA.
            For iToa = 0 To adrs.Length - 1
                If adrs(iToa) <> "" Then
                    adrs(iToa) = adrs(iToa).Trim()
                    Dim addsTadr As New MailAddress(adrs(iToa))
                    addr = addsTadr.Address
                    res = SMTP_WriteAndRead(ServerStream, "RCPT TO:<" & addr & ">" & vbCrLf, True)
                    If res.IndexOf("2") <> 0 Then
                        Throw New Exception("RCPT TOエラー:" & res)
                    End If
                End If
            Next

            ' RCPT TO - 3 CcAddr

            cadr = cadr.Replace(";", ",")
            ' Cc addresses go through the same envelope step as To, and they also appear in the Cc
            ' header built further down.
            Dim adrc() As String = Split(cadr, ",")
            Dim iCca As Integer
            For iCca = 0 To adrc.Length - 1
                If adrc(iCca) <> "" Then
                    adrc(iCca) = adrc(iCca).Trim()
                    Dim addsCadr As New MailAddress(adrc(iCca))
                    addr = addsCadr.Address
                    res = SMTP_WriteAndRead(ServerStream, "RCPT TO:<" & addr & ">" & vbCrLf, True)
                    If res.IndexOf("2") <> 0 Then
                        Throw New Exception("RCPT TOエラー:" & res)
                    End If
                End If
            Next

            ' RCPT TO - 4 BccAddr

            badr = badr.Replace(";", ",")
            ' Bcc addresses get a RCPT TO only. No header lists them, so the other recipients
            ' never see them.
            Dim adrb() As String = Split(badr, ",")
            Dim iBca As Integer
            For iBca = 0 To adrb.Length - 1
                If adrb(iBca) <> "" Then
                    adrb(iBca) = adrb(iBca).Trim()
                    Dim addsBadr As New MailAddress(adrb(iBca))
                    addr = addsBadr.Address
                    res = SMTP_WriteAndRead(ServerStream, "RCPT TO:<" & addr & ">" & vbCrLf, True)
                    If res.IndexOf("2") <> 0 Then
                        Throw New Exception("RCPT TOエラー:" & res)
                    End If
                End If
            Next

            '-------------------------------------------------------------
            ' DATA

            ' TOTMSE2
            Client.ReceiveTimeout = Me.TOTMSE2
            ' From DATA onward the longer TOTMSE2 limits apply to the body, the attachments and
            ' the final reply.
            Client.SendTimeout = Me.TOTMSE2

            res = SMTP_WriteAndRead(ServerStream, "DATA" & vbCrLf, True)
            ' DATA normally answers 354. Any reply beginning with 2 or 3 is accepted.
            If res.IndexOf("2") <> 0 And res.IndexOf("3") <> 0 Then
                Throw New Exception("DATAエラー(1):" & res)
            End If

            '---------------------------------------
            ' Header 本文前

            Dim datas As String
            ' Remains empty unless attachments were given. When set, it is the MIME boundary
            ' shared by the header, SMTP_SendFile and the closing delimiter.
            Dim multip As String = ""

            datas = ""
            ' All headers are gathered in datas and written in a single call after the MIME
            ' headers.
            datas = datas & "X-Mail-Agent: NonMailNet by RalroLin" & vbCrLf

            Dim dispn As String
            Dim addsFadn As New MailAddress(fadr)
            dispn = addsFadn.DisplayName
            ' The display name becomes an encoded word only if it holds non-ASCII text. With no
            ' display name the header is just "From: <address>".
            datas = datas & "From: " & SMTP_Base64(dispn, 1, False) & "<" & fadd & ">" & vbCrLf

            ' "To: " is written on the first pass even when tadr is empty, because Split of an
            ' empty string gives one empty element. Later entries are joined with a comma, CRLF
            ' and tab, which folds the header over several lines.
            For iToa = 0 To adrs.Length - 1
                If iToa = 0 Then
                    datas = datas & "To: "
                End If

                If adrs(iToa) <> "" Then
                    adrs(iToa) = adrs(iToa).Trim()
                    Dim addsTadr As New MailAddress(adrs(iToa))
                    addr = addsTadr.Address
                    Dim addsTadn As New MailAddress(adrs(iToa))
                    nam = addsTadn.DisplayName
                    datas = datas & SMTP_Base64(nam, 1, False) & "<" & addr & ">"
                End If

                If iToa < adrs.Length - 1 Then
                    datas = datas & "," & vbCrLf & vbTab
                End If
            Next
            datas = datas & vbCrLf

            ' Same folding as To. An empty cadr still produces a bare "Cc: " line.
            For iCca = 0 To adrc.Length - 1
                If iCca = 0 Then
                    datas = datas & "Cc: "
                End If

                If adrc(iCca) <> "" Then
                    adrc(iCca) = adrc(iCca).Trim()
                    Dim addsCadr As New MailAddress(adrc(iCca))
                    addr = addsCadr.Address
                    Dim addsCadn As New MailAddress(adrc(iCca))
                    nam = addsCadn.DisplayName
                    datas = datas & SMTP_Base64(nam, 1, False) & "<" & addr & ">"
                End If

                If iCca < adrc.Length - 1 Then
                    datas = datas & "," & vbCrLf & vbTab
                End If
            Next
            datas = datas & vbCrLf

            ' Pure ASCII subjects are sent as they are, with any line breaks turned into spaces.
            ' Others become one base64 encoded word in CHARSET.
            datas = datas & "Subject: " & SMTP_Base64(subj, 1, False) & vbCrLf

            datas = datas & "MIME-Version: 1.0" & vbCrLf
            ' The boundary is "----=_MultiPart_", an 8-digit random number padded to 10 digits,
            ' "_", and the current tick count padded to 20 digits. The header is followed by a
            ' blank line and the first delimiter, so the text part comes next.
            If fils <> "" Then
                Dim rnd As New Random(Environment.TickCount)
                multip = "----=_MultiPart_" & rnd.Next(10000000, 99999999).ToString("0000000000") & "_" & DateAndTime.Now.Ticks.ToString("00000000000000000000")
                datas = datas & "Content-Type: multipart/mixed; boundary=""" & multip & """" & vbCrLf
                datas = datas & vbCrLf & "--" & multip & vbCrLf
            End If

            ' res=False writes without reading, since the server answers DATA content only after
            ' the final dot line.
            res = SMTP_WriteAndRead(ServerStream, datas, False)

            '---------------------------------------
            ' Header(多部形式)

            datas = ""
            ' Without attachments these lines continue the main header block, and the blank line
            ' ends it. With attachments they form the header of the first MIME part after its
            ' delimiter.
            datas = datas & "Content-Type: text/plain; charset=""" & Me.CHARSET & """" & vbCrLf
            datas = datas & "Content-Transfer-Encoding: " & Me.CHARBIT & vbCrLf
            datas = datas & vbCrLf

            '---------------------------------------
            ' 送信 マルチパートじゃない時 Content-Type/Base64
            '      マルチパートの時 Content-Type/Base64

            body = body.Replace(vbCrLf, vbLf) '_____________________Cr+Lf->Lf
            ' The order matters. CRLF is collapsed to LF first, so a CR that belongs to a CRLF is
            ' not turned into a second line break. For example "a CRLF b CR c LF" becomes "a LF b
            ' LF c LF" and then CRLF everywhere.
            body = body.Replace(vbCr, vbLf)   '_____________________Cr----->Lf
            body = body.Replace(vbLf, vbCrLf) '_____________________Lf----->Cr+Lf
            ' The body always ends with a line break, so the closing delimiter or the end-of-data
            ' line starts on a line of its own.
            If body.EndsWith(vbCrLf) = False Then body = body & vbCrLf

            ' Base64 body lines are cut to 72 characters. This branch runs only if CHARBIT is
            ' "base64", and SmtpSend itself sets only "7bit" or "8bit".
            If Me.CHARBIT.ToLower = "base64" Then
                Dim b64 As String = SMTP_Base64(body, 0, True)
                Do While b64 <> ""
                    If b64.Length >= 72 Then
                        datas = datas & b64.Substring(0, 72) & vbCrLf
                        b64 = b64.Substring(72)
                    Else
                        datas = datas & b64 & vbCrLf
                        b64 = ""
                    End If
                Loop

            Else
                ' The body follows the blank line that ends the part header, so its first line is
                ' also preceded by CRLF and gets the dot-stuffing below.
                datas = datas & body
                ' Every line that starts with a dot gets one more (dot-stuffing), so the server
                ' neither reads a lone dot as the end of DATA nor drops a leading dot.
                datas = datas.Replace(vbCrLf & ".", vbCrLf & "..")
            End If

            res = SMTP_WriteAndRead(ServerStream, datas, False)

            '---------------------------------------
            ' 送信 添付ファイル in マルチパートの時

            datas = ""
            If fils <> "" Then
                ' fils holds one attachment per line, as "path" or "path|content-type", for
                ' example "report.pdf|application/pdf". A "|" is appended before splitting so
                ' fild(1) always exists. Blank lines and paths that do not exist are skipped.
                fils = fils.Replace(vbCrLf, vbLf) '_________________Cr+Lf->Lf
                fils = fils.Replace(vbCr, vbLf)   '_________________Cr----->Lf
                Dim flsa() As String = Split(fils, vbLf)
                For i As Integer = 0 To flsa.Length - 1
                    Dim fild() As String = Split(flsa(i) & "|", "|")
                    fild(0) = fild(0).Trim()
                    fild(1) = fild(1).Trim()
                    If fild(0) = "" Then Continue For
                    If System.IO.File.Exists(fild(0)) = True Then
                        SMTP_SendFile(ServerStream, multip, fild(0), fild(1))
                    End If
                Next

                ' The closing delimiter is the boundary with a trailing "--". It is written only
                ' when fils was non-empty, even if every file line was skipped.
                datas = vbCrLf & "--" & multip & "--" & vbCrLf
                res = SMTP_WriteAndRead(ServerStream, datas, False)
            End If

            ' DATAコマンド終了
            res = SMTP_WriteAndRead(ServerStream, vbCrLf & "." & vbCrLf, True)
            If res.IndexOf("2") <> 0 Then
                Throw New Exception("DATAエラー(2):" & res)
            End If

            ' QUIT
            res = SMTP_WriteAndRead(ServerStream, "QUIT" & vbCrLf, True)

        Catch ex As Exception
            ' Any failure surfaces to the caller. The Finally block still closes the stream and
            ' socket and records the close time.
            Throw ex

        Finally
            If Not ServerStream Is Nothing Then
                ServerStream.Close()
                ServerStream.Dispose()
            End If
            If Not Client Is Nothing Then
                Client.Close()
            End If
            ' LASTTIC is updated on failure as well, so even after an error the next connection on
            ' this instance waits CONWSEC.
            Me.LASTTIC = DateAndTime.Now.Ticks
        End Try
    End Sub

    ''' <summary>
    ''' Checks each CR-separated line of the EHLO reply for "AUTH" and the mechanism name,
    ''' case-insensitively, and returns True when the AUTH position is lower than the key's. For
    ''' "250-AUTH LOGIN PLAIN" with key LOGIN, 4 &lt; 9 gives True. A line with the key but no AUTH
    ''' also gives True, since -1 is lower than any position found.
    ''' </summary>
    Private Function SMTP_EHLO_Check(rst As String, key As String) As Boolean
        Dim res() As String = rst.Split(vbCr) '___Cr
        For i As Integer = 0 To res.Length - 1
            Dim aut As Integer = res(i).ToUpper.IndexOf("AUTH")
            Dim mtr As Integer = res(i).ToUpper.IndexOf(key)
            If aut < mtr Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Keys HMAC-MD5 with the ASCII bytes of the password over the decoded challenge and returns
    ''' the 16-byte digest as 32 lowercase hex characters.
    ''' </summary>
    Private Function SMTP_CreateCRAM_MD5(dat() As Byte, pas As String) As String
        Dim sec As Byte() = System.Text.Encoding.ASCII.GetBytes(pas)
        Dim hma As New System.Security.Cryptography.HMACMD5(sec)
        Dim cod As Byte() = hma.ComputeHash(dat)
        Dim sb As New System.Text.StringBuilder()
        Dim d As Byte
        For Each d In cod
            sb.Append(d.ToString("x2"))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Streams one file into the open DATA section as a base64 MIME part. The returned array is
    ''' empty whenever the method returns normally, because each chunk is cleared after it is sent.
    ''' </summary>
    Private Function SMTP_SendFile(stm As Object, bod As String, pth As String, ctp As String) As Byte()
        Dim dat As Byte() = {}
        Dim fls As Stream = Nothing
        Dim flr As BinaryReader = Nothing
        Try
            fls = File.Open(pth, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            flr = New BinaryReader(fls)

            Dim fnm As String = Path.GetFileName(pth)

            ' Header(多部形式)
            Dim datas As String
            datas = ""
            ' The delimiter must start on a new line, so a CRLF comes before "--" and the
            ' boundary.
            datas = datas & vbCrLf & "--" & bod & vbCrLf
            If ctp = "" Then
                ' With no type given in the attachment list, the part is labelled
                ' application/octet-stream.
                datas = datas & "Content-Type: application/octet-stream;" & vbCrLf
            Else
                datas = datas & "Content-Type: " & ctp & ";" & vbCrLf
            End If
            ' The file name goes into both the Content-Type name and the Content-Disposition
            ' filename parameters. It is an encoded word only when the name holds non-ASCII
            ' characters.
            datas = datas & vbTab & "name=""" & SMTP_Base64(fnm, 1, False) & """" & vbCrLf
            datas = datas & "Content-Transfer-Encoding: base64" & vbCrLf
            datas = datas & "Content-Disposition: attachment;" & vbCrLf
            datas = datas & vbTab & "filename=""" & SMTP_Base64(fnm, 1, False) & """" & vbCrLf
            datas = datas & vbCrLf
            SMTP_WriteAndRead(stm, datas, False)

            Dim inf As New FileInfo(pth)
            Dim i As Long = 0
            ' Reads one byte at a time, growing dat by one element with ReDim Preserve, so the
            ' file is never held in memory as a whole.
            Do While i < inf.Length
                ReDim Preserve dat(dat.GetLength(0))
                flr.Read(dat, dat.GetLength(0) - 1, 1)
                i += 1
                ' 54 bytes encode to exactly 72 base64 characters with no padding, so every full
                ' chunk becomes one complete output line.
                If dat.Length >= 54 Then
                    Dim b641 As String = Convert.ToBase64String(dat) & vbCrLf
                    SMTP_WriteAndRead(stm, b641, False)
                    ReDim dat(-1)
                End If
            Loop

            ' Any tail shorter than 54 bytes is sent as a final, possibly padded, line.
            If dat.Length >= 1 Then
                Dim b642 As String = Convert.ToBase64String(dat) & vbCrLf
                SMTP_WriteAndRead(stm, b642, False)
                ReDim dat(-1)
            End If

        Catch ex As Exception
            Throw ex

        Finally
            If Not flr Is Nothing Then
                flr.Close()
            End If
            If Not fls Is Nothing Then
                fls.Close()
            End If
        End Try
        Return dat
    End Function

    ''' <summary>
    ''' Returns "" for empty input. Otherwise it either returns ASCII text unchanged (hank False) or
    ''' encodes the CHARSET bytes as plain base64 (mode 0) or as an encoded word (mode 1).
    ''' </summary>
    Private Function SMTP_Base64(str As String, mode As Integer, hank As Boolean) As String
        If str <> "" Then
            ' ASCII-only text is sent as is, with line breaks turned into spaces so a header
            ' value stays on one line. Anything else becomes an encoded word in CHARSET.
            If hank = False AndAlso str.Length = System.Text.Encoding.UTF8.GetByteCount(str) Then
                ' The test holds only if each character takes one UTF-8 byte. "Hi" has length 2
                ' and 2 bytes, so it passes. "é" has length 1 but 2 bytes, so it is encoded.
                Return str.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
            End If

            Dim ecd As System.Text.Encoding
            ' GetEncoding throws for a name the platform does not know, and the send aborts
            ' mid-dialogue.
            ecd = System.Text.Encoding.GetEncoding(Me.CHARSET)

            ' mode: 0=use base64 , 1=use base64 MIME encode-word
            If mode = 0 Then
                Return Convert.ToBase64String(ecd.GetBytes(str))
            Else
                ' The encoded word has the form =?CHARSET?B?data?=. For example "é" in UTF-8
                ' becomes =?UTF-8?B?w6k=?=.
                Return "=?" & Me.CHARSET & "?B?" & Convert.ToBase64String(ecd.GetBytes(str)) & "?="
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Writes req, when it is not empty, in CHARSET bytes. ASCII commands give the same bytes in
    ''' ASCII-compatible charsets. With res False it returns "" without reading. Otherwise it reads
    ''' until it holds a complete SMTP reply and returns every line of it.
    ''' </summary>
    Private Function SMTP_WriteAndRead(stm As Object, req As String, res As Boolean) As String

        ' Write
        If req <> "" Then
            Dim reqb() As Byte = System.Text.Encoding.GetEncoding(Me.CHARSET).GetBytes(req)
            stm.Write(reqb, 0, reqb.Length)
            stm.Flush()
        End If

        ' Read
        Dim rspw As String
        Dim rspt As String = ""
        Dim rspb() As Byte = {}
        Dim rspn() As Byte
        Dim i As Integer

        If res = True Then
            Do While (1)
                ' Each read uses a fresh 1 MiB buffer, trimmed to the bytes received and appended
                ' to rspb. The whole buffer is re-decoded as ASCII after each read.
                ReDim rspn(1048576 - 1)
                Dim n As Integer = 0
                n = stm.Read(rspn, 0, rspn.Length)
                If n > 0 Then
                    ReDim Preserve rspn(n - 1)
                    ReDim Preserve rspb(rspb.Length + rspn.Length - 1)
                    rspn.CopyTo(rspb, rspb.Length - rspn.Length)
                    rspt = System.Text.Encoding.ASCII.GetString(rspb)
                Else
                    ' A read of zero bytes means the server closed the connection before finishing
                    ' the reply.
                    Throw New Exception("Receive Error.")
                End If
                ' Only text ending in CRLF can be complete. The second LastIndexOf step finds the
                ' line break before the last line, or gives -2 when there is none, so rspw is the
                ' final line.
                If rspt.EndsWith(vbCrLf) = True Then
                    i = rspt.Length
                    For r As Integer = 1 To 2
                        i = rspt.LastIndexOf(vbCrLf, i)
                        If r = 2 Then
                            If i < 0 Then i = -2
                            rspw = rspt.Substring(i + 2)
                            ' A final reply line has a space after its code, while a continuation
                            ' line has a hyphen. "250-SIZE 1000" has the hyphen at 3 before the
                            ' space at 8, so reading goes on. "250 OK" has the space at 3, so the
                            ' loop ends.
                            Dim b1 As Integer = rspw.IndexOf(" ")
                            Dim b2 As Integer = rspw.IndexOf("-")
                            If b1 < 0 Then b1 = rspt.Length
                            If b2 < 0 Then b2 = rspt.Length
                            If b1 < b2 Then Exit Do
                        End If
                        If i < 0 Then Exit For
                    Next
                End If
            Loop
        End If
        Return rspt
    End Function

    '----------------------------------------------------------------------------
    ' POP 受信 CMND = STAT/RETR/DELE/NOOP/RSET/TOP/LIST/UIDL

    Public Function PopRecv(serv As String, port As Integer, user As String, pass As String, cmmd As String, _
                            Optional apop As Boolean = False, Optional sslf As Boolean = False, Optional sslt As String = "AUTO") As String
        ' PopRecv opens one session per call. It connects, checks the greeting, logs in, sends
        ' cmmd, sends QUIT and returns the reply to cmmd, status line included.
        Dim Client As TcpClient = Nothing
        Dim ServerStream As Object = Nothing

        Try
            Dim nowlast As Long
            ' Same CONWSEC wait as SmtpSend, sharing LASTTIC, so mixed SMTP and POP calls on one
            ' instance are spaced too.
            nowlast = Math.Round(Me.CONWSEC - ((DateAndTime.Now.Ticks - LASTTIC) / 10000) Mod 100000)
            If nowlast > 0 Then
                System.Threading.Thread.Sleep(nowlast)
            End If

            Dim rsp As String, apm As String
            Dim str As String
            Dim idx1 As Integer, idx2 As Integer

            Client = New TcpClient()

            sslt = sslt.ToUpper
            ' When sslf is True the connection always uses implicit SSL from the start.
            If sslf = True Then sslt = "SSL"

            Client.Connect(serv, port)
            Client.ReceiveTimeout = Me.TOTMSEC
            Client.SendTimeout = Me.TOTMSEC

            If sslf = True And sslt = "SSL" Then
                ServerStream = New System.Net.Security.SslStream(Client.GetStream())
                ServerStream.AuthenticateAsClient(serv)
            Else
                ServerStream = Client.GetStream()
            End If

            ' Account Check + APOP Check
            rsp = POP_WriteAndRead(ServerStream, "")
            ' apm takes the text from the first "<" in the greeting to the next ">", brackets
            ' included. It stays empty if the greeting has no such pair.
            apm = ""
            ' POP3 success replies begin with "+OK". Anything else, including "-ERR", aborts.
            If rsp.IndexOf("+OK") <> 0 Then
                Throw New Exception("POPサーバー接続エラー:" & rsp)
            Else
                idx1 = rsp.IndexOf("<")
                If idx1 >= 0 Then
                    idx2 = rsp.IndexOf(">", idx1)
                    If idx1 >= 0 And idx2 >= 0 And idx2 > idx1 Then
                        apm = rsp.Substring(idx1, idx2 + 1 - idx1)
                    End If
                End If
            End If
            If apop = True Then
                ' The APOP digest is MD5 over the greeting timestamp followed by the password, as
                ' lowercase hex.
                Dim rtn As String = POP_CreateAPOP_MD5(apm, pass)
                rsp = POP_WriteAndRead(ServerStream, "APOP " & user & " " & rtn & vbCrLf)
                If rsp.IndexOf("+OK") <> 0 Then
                    Throw New Exception("APOPエラー:" & rsp)
                End If
            Else
                ' USER and PASS send the name and password in plain text. This is sent over TLS
                ' only when sslf is True.
                rsp = POP_WriteAndRead(ServerStream, "USER " & user & vbCrLf)
                If rsp.IndexOf("+OK") <> 0 Then
                    Throw New Exception("USERエラー:" & rsp)
                End If
                rsp = POP_WriteAndRead(ServerStream, "PASS " & pass & vbCrLf)
                If rsp.IndexOf("+OK") <> 0 Then
                    Throw New Exception("PASSエラー:" & rsp)
                End If
            End If

            ' TOTMSE2
            Client.ReceiveTimeout = Me.TOTMSE2
            ' The longer limit covers the command whose reply may be a whole message.
            Client.SendTimeout = Me.TOTMSE2

            ' RECEIVE
            str = ""
            ' cmmd is sent as given, for example "RETR 1". POP_WriteAndRead uses its first word to
            ' decide whether to wait for the multi-line terminator.
            rsp = POP_WriteAndRead(ServerStream, cmmd & vbCrLf)
            If rsp.IndexOf("+OK") <> 0 Then
                Throw New Exception(cmmd & "エラー:" & rsp)
            Else
                str = rsp
            End If

            ' The QUIT reply is not checked. A DELE sent as cmmd takes effect only when the server
            ' handles this QUIT.
            rsp = POP_WriteAndRead(ServerStream, "QUIT" & vbCrLf)
            Return str

        Catch ex As Exception
            Throw ex

        Finally
            If Not ServerStream Is Nothing Then
                ServerStream.Close()
                ServerStream.Dispose()
            End If
            If Not Client Is Nothing Then
                Client.Close()
            End If
            ' LASTTIC is updated on success and on failure alike, as in SmtpSend.
            LASTTIC = DateAndTime.Now.Ticks
        End Try
    End Function

    ''' <summary>
    ''' Hashes the ASCII bytes of the timestamp plus the password with MD5 and returns 32 lowercase
    ''' hex characters. With an empty timestamp only the password is hashed.
    ''' </summary>
    Private Function POP_CreateAPOP_MD5(dat As String, pas As String) As String
        Dim sec As Byte() = System.Text.Encoding.ASCII.GetBytes(dat & pas)
        Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim cod As Byte() = md5.ComputeHash(sec)
        Dim sb As New System.Text.StringBuilder()
        Dim b As Byte
        For Each b In cod
            sb.Append(b.ToString("x2"))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Writes req as ASCII, then reads until the reply is complete. A "-" reply ends at its first
    ''' CRLF. A "+" reply ends at CRLF or, for multi-line commands, at CRLF "." CRLF.
    ''' </summary>
    Private Function POP_WriteAndRead(stm As Object, req As String) As String

        ' Write
        If req <> "" Then
            Dim reqb() As Byte = System.Text.Encoding.ASCII.GetBytes(req)
            stm.Write(reqb, 0, reqb.Length)
            stm.Flush()
        End If

        ' Read
        Dim req1 As String = req.Trim.ToUpper
        Dim rend1() As Byte = System.Text.Encoding.ASCII.GetBytes(vbCrLf)
        Dim rend2() As Byte = System.Text.Encoding.ASCII.GetBytes(vbCrLf)
        ' RETR, TOP and CAPA always return multi-line replies. LIST and UIDL do only without an
        ' argument, so "LIST 3" (length 6) keeps the single-line terminator.
        If req1.StartsWith("RETR") Or req1.StartsWith("TOP") Or req1.StartsWith("CAPA") Then
            rend2 = System.Text.Encoding.ASCII.GetBytes(vbCrLf & "." & vbCrLf)
        ElseIf req1.StartsWith("LIST") And req1.Length <= 4 Then
            rend2 = System.Text.Encoding.ASCII.GetBytes(vbCrLf & "." & vbCrLf)
        ElseIf req1.StartsWith("UIDL") And req1.Length <= 4 Then
            rend2 = System.Text.Encoding.ASCII.GetBytes(vbCrLf & "." & vbCrLf)
        End If

        Dim rspt As String = ""
        Dim rspb As Byte() = {}
        Dim rspn As Byte()
        Dim i As Integer, j As Integer
        Do While (1)
            ReDim rspn(1048576 - 1)
            Dim n As Integer = 0
            n = stm.Read(rspn, 0, rspn.Length)
            If n > 0 Then
                ReDim Preserve rspn(n - 1)
                ReDim Preserve rspb(rspb.Length + rspn.Length - 1)
                rspn.CopyTo(rspb, rspb.Length - rspn.Length)
            Else
                Throw New Exception("Receive Error.")
            End If
            ' An error reply is complete once the buffer ends in CRLF. It is decoded as ASCII
            ' here, and the non-empty rspt then skips the charset step below.
            If rspb(0) = Asc("-") Then
                For i = 0 To rend1.Length - 1
                    If rspb(rspb.Length - rend1.Length + i) <> rend1(i) Then Exit For
                    If i >= rend1.Length - 1 Then
                        rspt = System.Text.Encoding.ASCII.GetString(rspb)
                        Exit Do
                    End If
                Next
            End If
            ' Success replies are complete only when the buffer ends with the chosen terminator.
            ' Until then each read appends to rspb.
            If rspb(0) = Asc("+") Then
                For j = 0 To rend2.Length - 1
                    If rspb(rspb.Length - rend2.Length + j) <> rend2(j) Then Exit For
                    If j >= rend2.Length - 1 Then
                        Exit Do
                    End If
                Next
            End If
        Loop

        ' charset
        If rspt = "" Then
            ' A RETR reply is decoded with the charset parameter of a text/plain Content-Type
            ' found in its ASCII decoding, or ISO-2022-JP when none is found. An unknown charset
            ' name makes GetEncoding throw, and the catch falls back to ISO-2022-JP.
            If req1.StartsWith("RETR") Then
                Try
                    Dim rspx As String = System.Text.Encoding.ASCII.GetString(rspb)
                    Dim chst As String = POP_GetValue(rspx, "content-type", "text", "plain", "charset")
                    If chst = "" Then chst = "ISO-2022-JP"
                    rspt = System.Text.Encoding.GetEncoding(chst).GetString(rspb)
                Catch ex As Exception
                    Dim chst As String = "ISO-2022-JP"
                    rspt = System.Text.Encoding.GetEncoding(chst).GetString(rspb)
                End Try
            Else
                rspt = System.Text.Encoding.ASCII.GetString(rspb)
            End If
        End If
        Return rspt
    End Function

    '----------------------------------------------------------------------------
    ' POP containing

    Public Sub PopData(mail As String, ByRef fadr As String, ByRef tadr As String, ByRef cadr As String, _
                       ByRef subj As String, ByRef body As String, ByRef fils As String, ByRef pths As String)
        ' PopData starts by clearing every output, so a missing header yields "" rather than an
        ' old value. The header block is the text before the first blank line (CRLF CRLF).
        fadr = ""
        tadr = ""
        cadr = ""
        subj = ""
        body = ""
        fils = ""
        pths = ""

        Dim i As Integer, j As Integer
        Dim defh As String = ""
        Dim mulm As String
        Dim acts() As String

        acts = Split(mail, vbCrLf & vbCrLf)
        If acts.Length > 0 Then defh = acts(0)

        ' From
        fadr = POP_GetValue(defh, "from", "", "", "")
        ' Encoded words in the header value are decoded in place by POP_Base64 with no charset
        ' given.
        fadr = POP_Base64(fadr, "")

        ' To
        tadr = POP_GetValue(defh, "to", "", "", "")
        tadr = POP_Base64(tadr, "")
        ' Address lists are normalised to trimmed, comma-joined entries. For example "A <x>; B
        ' <y>" becomes "A <x>,B <y>".
        tadr = tadr.Replace(";", ",")
        Dim toas() As String = Split(tadr, ",")
        tadr = ""
        For i = 0 To toas.Length - 1
            tadr = tadr & toas(i).Trim()
            If i < toas.Length - 1 Then tadr = tadr & ","
        Next

        ' Cc
        cadr = POP_GetValue(defh, "cc", "", "", "")
        cadr = POP_Base64(cadr, "")
        cadr = cadr.Replace(";", ",")
        Dim ccas() As String = Split(cadr, ",")
        cadr = ""
        For j = 0 To ccas.Length - 1
            cadr = cadr & ccas(j).Trim()
            If j < ccas.Length - 1 Then cadr = cadr & ","
        Next

        ' Subject,Body
        subj = POP_GetValue(defh, "subject", "", "", "")
        subj = POP_Base64(subj, "")

        ' The boundary is taken only from a Content-Type containing both "multipart" and "mixed".
        ' Any other message, including multipart/alternative, is handled as a single part.
        mulm = POP_GetValue(defh, "content-type", "multipart", "mixed", "boundary")
        If mulm = "" Then
            ' Pattern A : no multipart

            Dim enco As String
            Dim bcod As String
            Dim apri As Integer
            Dim acta As String = mail

            ' The single-part case searches the whole mail text, header included, for the encoding
            ' and charset.
            enco = POP_GetValue(acta, "content-transfer-encoding", "", "", "")
            bcod = POP_GetValue(acta, "content-type", "text", "plain", "charset")

            ' The body starts 4 characters after the first blank line. If the text ends with the
            ' CRLF "." CRLF terminator, those 5 characters are dropped too.
            apri = acta.IndexOf(vbCrLf & vbCrLf)
            If apri >= 0 Then
                apri = apri + 4
                If acta.EndsWith(vbCrLf & "." & vbCrLf) Then
                    If acta.Length - apri - 5 < 0 Then
                        body = ""
                    Else
                        body = acta.Substring(apri, acta.Length - apri - 5)
                    End If
                Else
                    body = acta.Substring(apri)
                End If

                ' Base64 is decoded only when a charset is known. Otherwise the encoded text is
                ' left as the body. Quoted-printable defaults to SJIS.
                If enco.ToLower = "base64" And bcod <> "" Then
                    body = POP_Base64(body, bcod)
                ElseIf enco.ToLower = "quoted-printable" Then
                    If bcod = "" Then bcod = "SJIS"
                    body = POP_QuotedPrintable(body, bcod)
                Else
                    ' Any other encoding: a dot doubled at the start of a line (dot-stuffing)
                    ' becomes one.
                    body = body.Replace(vbCrLf & "..", vbCrLf & ".")
                    ' The body begins right after the blank line, so a stuffed first line has no
                    ' CRLF before it and is handled separately.
                    If body.StartsWith("..") Then body = body.Substring(1)
                End If
            End If

        Else
            ' Pattern B : multipart - attach file containing

            Dim prts() As String
            Dim rmla As String = ""
            Dim enco As String, bcod As String, rfne As String
            Dim apri As Integer, asuf As Integer
            Dim acta As String = mail
            Dim enca As String
            Dim ecno As Byte()
            Dim extn As String

            ' Element 0 is the message header and preamble and is skipped. The element after the
            ' last delimiter starts with "--" and holds the closing marker.
            prts = Split(acta, vbCrLf & "--" & mulm)
            For i = 1 To prts.Length - 1

                acta = prts(i)
                enco = POP_GetValue(acta, "content-transfer-encoding", "", "", "")
                bcod = POP_GetValue(acta, "content-type", "text", "plain", "charset")
                ' A part is treated as an attachment exactly when its Content-Type has a name
                ' parameter. Every other part is taken as body text.
                rfne = POP_GetValue(acta, "content-type", "", "", "name")

                If rfne = "" Then
                    ' text/plain

                    rmla = prts(i)
                    If rmla.EndsWith(vbCrLf & "." & vbCrLf) Then
                        rmla = rmla.Substring(0, rmla.Length - 5)
                    End If
                    ' The part header ends at the first blank line, and the text from 4 characters
                    ' later is added to body.
                    apri = rmla.IndexOf(vbCrLf & vbCrLf)
                    If apri >= 0 Then
                        apri = apri + 4
                        rmla = acta.Substring(apri)
                        If enco.ToLower = "base64" Then
                            body = body & POP_Base64(rmla, bcod)
                        ElseIf enco.ToLower = "quoted-printable" Then
                            If bcod = "" Then bcod = "SJIS"
                            body = body & POP_QuotedPrintable(rmla, bcod)
                        Else
                            ' For other encodings every ".." anywhere in the text, not only at
                            ' line starts, becomes a single dot.
                            body = body & rmla.Replace("..", ".")
                        End If
                    End If

                ElseIf rfne <> "" Then
                    ' attachment file

                    If fils <> "" Then
                        ' fils and pths are parallel CRLF-separated lists: the n-th name in fils
                        ' matches the n-th saved file in pths.
                        fils = fils & vbCrLf
                        pths = pths & vbCrLf
                    End If
                    rfne = POP_Base64(rfne, "")
                    ' Only the extension of the decoded name is used for the temp file, so the
                    ' saved file keeps its type but not its name.
                    extn = Path.GetExtension(rfne)
                    fils = fils & rfne

                    enca = ""
                    ecno = New Byte() {}
                    ' The encoded data runs from the blank line after the part header to the next
                    ' blank line. A trailing CRLF "." CRLF is removed if present.
                    apri = (prts(i)).IndexOf(vbCrLf & vbCrLf)
                    If apri >= 0 Then
                        apri = apri + 4
                        enca = (prts(i)).Substring(apri)
                        asuf = enca.IndexOf(vbCrLf & vbCrLf)
                        If asuf >= 0 Then
                            enca = enca.Substring(0, asuf)
                        End If
                        If enca.EndsWith(vbCrLf & "." & vbCrLf) Then
                            enca = enca.Substring(0, enca.Length - 5)
                        End If
                    End If

                    If enco.ToLower = "base64" Then
                        ' Convert.FromBase64String ignores the CRLFs between lines. Malformed data
                        ' throws FormatException and aborts PopData.
                        ecno = Convert.FromBase64String(enca)
                    ElseIf enco.ToLower = "quoted-printable" Then
                        If bcod = "" Then bcod = "SJIS"
                        ' Quoted-printable or plain attachment text is decoded to a string and
                        ' then turned back into bytes in the part's charset. The defaults are SJIS
                        ' for quoted-printable and ISO-2022-JP otherwise.
                        ecno = System.Text.Encoding.GetEncoding(bcod).GetBytes(POP_QuotedPrintable(enca, bcod))
                    Else
                        If bcod = "" Then bcod = "ISO-2022-JP"
                        ecno = System.Text.Encoding.GetEncoding(bcod).GetBytes(enca)
                    End If
                    ' Each attachment is written immediately, and the temp path returned by
                    ' POP_WriteFile is appended to pths.
                    pths = pths & POP_WriteFile(ecno, extn)

                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Returns the value of header field key1 whose value also contains key2 and key3
    ''' (case-insensitive), or just the named parameter para of it. Returns "" when no field
    ''' matches.
    ''' </summary>
    Private Function POP_GetValue(mail As String, key1 As String, key2 As String, key3 As String, para As String) As String
        para = para.ToLower
        key1 = key1.ToLower
        key2 = key2.ToLower
        key3 = key3.ToLower

        Dim idx0 As Integer, idx1 As Integer, idx2 As Integer, idx3 As Integer
        Dim rio As String = ""
        ' A leading LF lets a field on the very first line match the LF+key search. Line breaks
        ' become LF so one separator form is enough.
        Dim rsl As String = "" & vbLf & mail
        rsl = rsl.Replace(vbCrLf, vbLf) '________________________Cr+Lf->Lf
        rsl = rsl.Replace(vbCr, vbLf)   '________________________Cr----->Lf
        ' ral keeps the original case while rsl is lowercased for matching. Both are always cut at
        ' the same offsets, so an index found in rsl can be used on ral.
        Dim ral As String = rsl
        rsl = rsl.ToLower

        Do While (1)
            ' Each pass moves past the previous hit, so a field name that appears again further
            ' down (for example a second Content-Type) is tried next.
            idx1 = rsl.IndexOf(vbLf & key1)
            If idx1 < 0 Then Return ""
            rsl = rsl.Substring(idx1 + key1.Length + 1)
            ral = ral.Substring(idx1 + key1.Length + 1)

            rsl.TrimStart()
            ' The name must be followed directly by a colon, so "to" does not match a field such
            ' as "Token:".
            If rsl.StartsWith(":") = False Then Continue Do
            rsl = rsl.Substring(1)
            ral = ral.Substring(1)

            ' key1 hit
            Dim rsd1 As String = rsl
            Dim ral1 As String = ral
            Dim rald As String
            Dim rald1 As String
            idx0 = 0
            ' Finds where this field's value ends. A colon before the blank line whose text back
            ' to the previous LF contains no space, tab, semicolon or quote counts as the start of
            ' the next field, and the value is cut at that LF. Other colons lie inside the value
            ' and are skipped.
            Do While (1)
                idx1 = rsd1.IndexOf(vbLf & vbLf, idx0)
                idx2 = rsd1.IndexOf(":", idx0)
                If idx1 < 0 Then idx1 = rsd1.Length
                If idx2 < 0 Then idx2 = idx1 + 1
                If idx1 > idx2 Then
                    rald1 = rsd1.Substring(0, idx2)
                    idx3 = rald1.LastIndexOf(vbLf)
                    If idx3 >= 0 Then
                        rald1 = rald1.Substring(idx3 + 1, idx2 - idx3 - 1)
                        rald = rald1
                        rald = rald.Replace(" ", "")
                        rald = rald.Replace(vbTab, "")
                        rald = rald.Replace(";", "")
                        rald = rald.Replace("""", "")
                        If rald1 = rald Then
                            rsd1 = rsd1.Substring(0, idx3)
                            ral1 = ral1.Substring(0, idx3)
                            Exit Do
                        Else
                            idx0 = idx2 + 1
                        End If
                    Else
                        idx0 = idx2 + 1
                    End If
                Else
                    ' With no following field before the blank line, the value runs to the blank
                    ' line or to the end of the text.
                    rsd1 = rsd1.Substring(0, idx1)
                    ral1 = ral1.Substring(0, idx1)
                    Exit Do
                End If
            Loop

            ' key2 or key3 search
            If key2 <> "" Then
                ' key2 and key3 are plain substring checks on the lowercased value. A failure
                ' moves on to the next occurrence of key1.
                idx1 = rsd1.IndexOf(key2)
                If idx1 < 0 Then Continue Do
            End If
            If key3 <> "" Then
                idx1 = rsd1.IndexOf(key3)
                If idx1 < 0 Then Continue Do
            End If

            ' parameter
            If para = "" Then
                ' With no parameter requested, the whole value is returned, folded lines included,
                ' once tabs and LFs are removed below.
                rio = ral1
                Exit Do
            Else
                ' The parameter is found by substring search, then spaces, tabs, "=" and LFs after
                ' it are skipped.
                idx1 = rsd1.IndexOf(para)
                If idx1 >= 0 Then
                    rsd1 = rsd1.Substring(idx1 + para.Length)
                    ral1 = ral1.Substring(idx1 + para.Length)
                    rsd1 = rsd1.TrimStart(" "c, ControlChars.Tab, "="c, ControlChars.Lf)
                    ral1 = ral1.TrimStart(" "c, ControlChars.Tab, "="c, ControlChars.Lf)
                    ' A quoted value runs to the closing quote and an unquoted one to the next
                    ' ";". For example charset="UTF-8" gives UTF-8 and charset=utf-8;
                    ' format=flowed gives utf-8.
                    If rsd1.Substring(0, 1) = """" Then
                        idx2 = rsd1.IndexOf("""", 1)
                        If idx2 < 0 Then idx2 = rsd1.Length
                        rio = ral1.Substring(1, idx2 - 1)
                    Else
                        idx2 = rsd1.IndexOf(";", 0)
                        If idx2 < 0 Then idx2 = rsd1.Length
                        rio = ral1.Substring(0, idx2)
                    End If
                    Exit Do
                End If
            End If
        Loop

        ' Removing tabs and LFs joins folded lines without a space between them. Surrounding
        ' blanks are then trimmed.
        rio = rio.Replace(vbTab, "")
        rio = rio.Replace(vbLf, "")
        rio = rio.Trim()
        Return rio
    End Function

    ''' <summary>
    ''' With enm empty, it decodes "=?charset?B?data?=" encoded words in place, one per pass, until
    ''' a pass changes nothing. With enm given, it decodes the whole string as base64 in that
    ''' charset and returns the input unchanged on any error.
    ''' </summary>
    Private Function POP_Base64(str As String, enm As String) As String

        ' automatic decode
        If enm = "" Then
            Dim tmp As String
            Dim adh As String
            Dim atl As String
            Dim rio As String
            Do
                tmp = str
                adh = str
                atl = ""
                rio = ""
                Dim pstr As Integer = str.IndexOf("=?")
                If pstr >= 0 Then
                    ' Only the B (base64) form is found, case-insensitively. Q-encoded words stay
                    ' as they are.
                    Dim pchs As Integer = str.ToLower.IndexOf("?b?", pstr + 2)
                    If pchs >= 0 Then
                        Dim pcst As Integer = str.IndexOf("?=", pchs + 3)
                        If pcst >= 0 Then
                            Try
                                adh = str.Substring(0, pstr)
                                enm = str.Substring(pstr + 2, pchs - (pstr + 2))
                                atl = str.Substring(pchs + 3, pcst - (pchs + 3))
                                rio = str.Substring(pcst + 2)
                                Dim samp() As Byte = Convert.FromBase64String(atl)
                                atl = System.Text.Encoding.GetEncoding(enm).GetString(samp)
                                ' The encoded word is replaced by its text. For example
                                ' "=?UTF-8?B?SGk=?= there" becomes "Hi there" on the first pass
                                ' and stays unchanged on the second.
                                str = adh & atl & rio
                            Catch ex As Exception
                                ' On bad base64 or an unknown charset, str is not changed. The
                                ' loop then ends, and any later encoded words also stay undecoded.
                                adh = tmp
                                atl = ""
                                rio = ""
                            End Try
                        End If
                    End If
                End If
            Loop Until tmp = str

            ' change ecoding
        Else
            Try
                Dim samp() As Byte = Convert.FromBase64String(str)
                str = System.Text.Encoding.GetEncoding(enm).GetString(samp)
            Catch ex As Exception
            End Try
        End If
        Return str
    End Function

    ''' <summary>
    ''' Decodes quoted-printable text by rewriting each "=XX" as "%XX" and passing the result to
    ''' HttpUtility.UrlDecode with the given charset. For example "caf=C3=A9" with UTF-8 becomes
    ''' "café".
    ''' </summary>
    Private Function POP_QuotedPrintable(str As String, enm As String) As String
        Dim ratcc As String = str
        Dim pstr As Integer
        Dim pcnt As Integer

        ' Soft line breaks ("=" at the end of a line) are removed first, which joins the wrapped
        ' lines.
        ratcc = ratcc.Replace("=" & vbCrLf, "")
        ratcc = ratcc.Replace("=" & vbCr, "")
        ratcc = ratcc.Replace("=" & vbLf, "")

        ' A literal "%" or "+" is escaped first, so UrlDecode gives it back unchanged.
        ratcc = ratcc.Replace("%", "%25").Replace("+", "%2B")

        pcnt = 0
        pstr = 0
        ' pcnt moves one character past each "=" found. An "=" with fewer than two characters
        ' after it is left as it is.
        Do While pcnt <= ratcc.Length - 1
            pstr = ratcc.IndexOf("=", pcnt)
            If pstr < 0 Then Exit Do
            If pstr + 3 <= ratcc.Length Then
                Try
                    ' Convert.ToInt32 with base 16 acts as the hex check: "=ZZ" throws, the catch
                    ' leaves it unchanged, and only valid pairs become "%XX".
                    Dim asce As Byte = Convert.ToInt32(ratcc.Substring(pstr + 1, 2), 16)
                    Dim fnew As String = ""
                    fnew = fnew & ratcc.Substring(0, pstr)
                    fnew = fnew & ratcc.Substring(pstr, 3).Replace("=", "%")
                    fnew = fnew & ratcc.Substring(pstr + 3)
                    ratcc = fnew
                Catch ex As Exception
                End Try
            End If
            pcnt = pstr + 1
        Loop
        ' UrlDecode joins consecutive %XX bytes before decoding them in enm, so multi-byte
        ' characters come out whole. This needs a reference to System.Web.
        ratcc = System.Web.HttpUtility.UrlDecode(ratcc, System.Text.Encoding.GetEncoding(enm))
        Return ratcc
    End Function

    ''' <summary>
    ''' Writes the bytes to TEMPFLD as an 8-digit counter name plus ext and returns the full path.
    ''' FileMode.Create overwrites a file of the same name. The "\" separator assumes Windows paths.
    ''' Errors reach the caller after the writer and stream are closed.
    ''' </summary>
    Private Function POP_WriteFile(fdt() As Byte, ext As String) As String
        Dim flws As Stream = Nothing
        Dim flwr As BinaryWriter = Nothing
        Dim fpth As String = ""
        Try
            PTHSSEC = PTHSSEC + 1
            If PTHSSEC > 99999999 Then PTHSSEC = 1
            fpth = TEMPFLD & "\" & PTHSSEC.ToString("00000000") & ext
            flws = File.Open(fpth, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            flwr = New BinaryWriter(flws)
            flwr.Write(fdt)

        Catch ex As Exception
            Throw ex

        Finally
            If flwr IsNot Nothing Then flwr.Close()
            If flws IsNot Nothing Then flws.Close()
        End Try
        Return fpth
    End Function

End Class
