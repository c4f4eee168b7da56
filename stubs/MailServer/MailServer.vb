' Stand-in for the school's mail server (the provider's SMTP and POP3 server), which can't be had here.
' SMTP (plain with STARTTLS offered, and TLS from the first byte) and POP3 (plain and TLS from the
' first byte) on 127.0.0.1, for one account; every accepted message is kept as a file in one folder,
' and POP3 serves those same files.
' Usage: MailServer.exe folder user pass smtpPort smtpsPort pop3Port pop3sPort certificate.pfx
Public Class MailServer

    Private Folder As String
    Private User As String
    Private Pass As String
    Private Cert As X509Certificate2
    Private Shared Seq As Integer = 0

    Public Shared Sub Main(args() As String)
        Start(args(0), args(1), args(2), CInt(args(3)), CInt(args(4)), CInt(args(5)), CInt(args(6)), args(7))
        Console.WriteLine("MailServer: SMTP " & args(3) & "/" & args(4) & ", POP3 " & args(5) & "/" & args(6) & ", folder " & args(0))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>Listens on the given ports (0 = not that one) and returns at once.</summary>
    Public Shared Function Start(folder As String, user As String, pass As String, smtpPort As Integer, smtpsPort As Integer,
                                 popPort As Integer, popsPort As Integer, pfx As String) As MailServer
        Dim srv As New MailServer With {.Folder = folder, .User = user, .Pass = pass, .Cert = New X509Certificate2(pfx, "")}
        Directory.CreateDirectory(folder)
        srv.Listen(smtpPort, AddressOf srv.Smtp, False)
        srv.Listen(smtpsPort, AddressOf srv.Smtp, True)
        srv.Listen(popPort, AddressOf srv.Pop, False)
        srv.Listen(popsPort, AddressOf srv.Pop, True)
        Return srv
    End Function

    Private Sub Listen(port As Integer, session As Action(Of Stream, NetworkStream, Boolean), tls As Boolean)
        If port = 0 Then Return
        Dim lsn As New TcpListener(IPAddress.Loopback, port)
        lsn.Start()
        Dim th As New Thread(Sub()
                                 Do
                                     Dim cli As TcpClient = lsn.AcceptTcpClient()
                                     Dim w As New Thread(Sub()
                                                             Try
                                                                 Dim ns As NetworkStream = cli.GetStream()
                                                                 session(If(tls, Secure(ns), CType(ns, Stream)), ns, tls)
                                                             Catch ex As Exception
                                                             Finally
                                                                 cli.Close()
                                                             End Try
                                                         End Sub) With {.IsBackground = True}
                                     w.Start()
                                 Loop
                             End Sub) With {.IsBackground = True}
        th.Start()
    End Sub

    Private Function Secure(ns As NetworkStream) As Stream
        Dim ssl As New SslStream(ns, False)
        ssl.AuthenticateAsServer(Cert, False, SslProtocols.Tls Or SslProtocols.Tls11 Or SslProtocols.Tls12, False)
        Return ssl
    End Function

    '----------------------------------------------------------------------------
    ' SMTP

    Private Sub Smtp(stm As Stream, ns As NetworkStream, tls As Boolean)
        Dim from As String = "", rcpt As New List(Of String)
        Send(stm, "220 localhost ESMTP stand-in")
        Do
            Dim line As String = ReadText(stm)
            If line Is Nothing Then Return
            Dim cmd As String = line.Split(" "c)(0).ToUpper
            Dim arg As String = If(line.Length > cmd.Length, line.Substring(cmd.Length + 1).Trim, "")
            Select Case cmd
                Case "EHLO"
                    Send(stm, "250-localhost" & vbCrLf & If(tls, "", "250-STARTTLS" & vbCrLf) & "250-AUTH LOGIN PLAIN CRAM-MD5" & vbCrLf & "250 OK")
                Case "STARTTLS"
                    If tls Then
                        Send(stm, "503 TLS already active")
                    Else
                        Send(stm, "220 Ready to start TLS")
                        ' The sender and recipients given before STARTTLS are kept. RFC 3207 has
                        ' the server discard what it learned before TLS, so only a client that
                        ' sends EHLO and MAIL again sees the same result as with a real server.
                        stm = Secure(ns)
                        tls = True
                    End If
                Case "AUTH"
                    Send(stm, If(Auth(stm, arg), "235 Authentication successful", "535 Authentication failed"))
                Case "MAIL"
                    from = Address(arg)
                    rcpt.Clear()
                    Send(stm, "250 OK")
                ' RCPT is accepted even when no MAIL came first. RFC 5321 answers such
                ' out-of-order commands with 503.
                Case "RCPT"
                    rcpt.Add(Address(arg))
                    Send(stm, "250 OK")
                Case "DATA"
                    If rcpt.Count = 0 Then
                        Send(stm, "503 No recipients")
                        Continue Do
                    End If
                    Send(stm, "354 End data with <CR><LF>.<CR><LF>")
                    Dim msg As New MemoryStream
                    ' The trace line names the protocol as servers do: ESMTPS when the session ran over TLS.
                    Dim head As String = "Return-Path: <" & from & ">" & vbCrLf & "Received: by localhost with " & If(tls, "ESMTPS", "ESMTP") & vbCrLf
                    For Each r As String In rcpt
                        head &= "X-Envelope-To: <" & r & ">" & vbCrLf
                    Next
                    msg.Write(Encoding.ASCII.GetBytes(head), 0, head.Length)
                    Do
                        Dim b() As Byte = ReadLine(stm)
                        If b Is Nothing Then Return
                        If b.Length = 3 AndAlso b(0) = 46 Then Exit Do
                        Dim skip As Integer = If(b.Length > 0 AndAlso b(0) = 46, 1, 0)
                        msg.Write(b, skip, b.Length - skip)
                    Loop
                    SyncLock GetType(MailServer)
                        Seq += 1
                        File.WriteAllBytes(Path.Combine(Folder, DateTime.Now.ToString("yyyyMMddHHmmssfff") & "_" & Seq.ToString("000000") & ".eml"), msg.ToArray)
                    End SyncLock
                    rcpt.Clear()
                    Send(stm, "250 OK queued")
                Case "QUIT"
                    Send(stm, "221 Bye")
                    Return
                ' Only EHLO opens a session here. HELO, RSET, NOOP and VRFY, which RFC 5321
                ' requires a server to support, all get 502.
                Case Else
                    Send(stm, "502 Command not implemented")
            End Select
        Loop
    End Sub

    Private Function Auth(stm As Stream, arg As String) As Boolean
        Dim part() As String = arg.Split(" "c)
        Select Case part(0).ToUpper
            Case "LOGIN"
                Dim u As String = If(part.Length > 1, part(1), Nothing)
                If u Is Nothing Then
                    Send(stm, "334 VXNlcm5hbWU6")
                    u = ReadText(stm)
                End If
                Send(stm, "334 UGFzc3dvcmQ6")
                Dim p As String = ReadText(stm)
                Return Decode(u) = User And Decode(p) = Pass
            Case "PLAIN"
                Dim r As String = If(part.Length > 1, part(1), Nothing)
                If r Is Nothing Then
                    Send(stm, "334 ")
                    r = ReadText(stm)
                End If
                Dim f() As String = Decode(r).Split(Chr(0))
                Return f.Length = 3 AndAlso f(1) = User AndAlso f(2) = Pass
            Case "CRAM-MD5"
                Dim chal As String = "<" & Environment.TickCount & "." & DateTime.Now.Ticks & "@localhost>"
                Send(stm, "334 " & Convert.ToBase64String(Encoding.ASCII.GetBytes(chal)))
                Dim f() As String = Decode(ReadText(stm)).Split(" "c)
                Dim hma As New HMACMD5(Encoding.ASCII.GetBytes(Pass))
                Return f.Length = 2 AndAlso f(0) = User AndAlso f(1) = Hex(hma.ComputeHash(Encoding.ASCII.GetBytes(chal)))
        End Select
        Return False
    End Function

    Private Shared Function Address(arg As String) As String
        Dim a As Integer = arg.IndexOf("<"), b As Integer = arg.IndexOf(">")
        Return If(a >= 0 And b > a, arg.Substring(a + 1, b - a - 1), arg.Substring(arg.IndexOf(":") + 1).Trim)
    End Function

    Private Shared Function Decode(b64 As String) As String
        Try
            Return Encoding.UTF8.GetString(Convert.FromBase64String(b64))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Shared Function Hex(b() As Byte) As String
        Return BitConverter.ToString(b).Replace("-", "").ToLower
    End Function

    '----------------------------------------------------------------------------
    ' POP3

    Private Sub Pop(stm As Stream, ns As NetworkStream, tls As Boolean)
        Dim stamp As String = "<" & Process.GetCurrentProcess.Id & "." & DateTime.Now.Ticks & "@localhost>"
        Dim name As String = Nothing, logged As Boolean = False
        Dim box As New List(Of String), dele As New List(Of Integer)
        Send(stm, "+OK POP3 stand-in ready " & stamp)
        Do
            Dim line As String = ReadText(stm)
            If line Is Nothing Then Return
            Dim part() As String = line.Split(" "c)
            Dim cmd As String = part(0).ToUpper
            Dim n As Integer = If(part.Length > 1 AndAlso IsNumeric(part(1)), CInt(part(1)), 0)
            If Not logged AndAlso cmd <> "USER" AndAlso cmd <> "PASS" AndAlso cmd <> "APOP" AndAlso cmd <> "QUIT" Then
                Send(stm, "-ERR Not logged in")
                Continue Do
            End If
            If logged AndAlso part.Length > 1 AndAlso (n < 1 OrElse n > box.Count OrElse dele.Contains(n)) Then
                Send(stm, "-ERR No such message")
                Continue Do
            End If
            Select Case cmd
                Case "USER"
                    name = If(part.Length > 1, part(1), "")
                    Send(stm, "+OK")
                Case "PASS", "APOP"
                    If cmd = "PASS" Then
                        logged = name = User AndAlso line.Length > 5 AndAlso line.Substring(5) = Pass
                    Else
                        logged = part.Length = 3 AndAlso part(1) = User AndAlso part(2) = Hex(MD5.Create.ComputeHash(Encoding.ASCII.GetBytes(stamp & Pass)))
                    End If
                    If logged Then
                        box.AddRange(Directory.GetFiles(Folder, "*.eml").OrderBy(Function(f) f))
                        Send(stm, "+OK Logged in")
                    Else
                        Send(stm, "-ERR Authentication failed")
                    End If
                Case "STAT"
                    Dim live = Enumerable.Range(1, box.Count).Where(Function(i) Not dele.Contains(i))
                    Send(stm, "+OK " & live.Count & " " & live.Sum(Function(i) New FileInfo(box(i - 1)).Length))
                Case "LIST", "UIDL"
                    Dim val As Func(Of Integer, String) = Function(i) If(cmd = "LIST", New FileInfo(box(i - 1)).Length.ToString, Path.GetFileNameWithoutExtension(box(i - 1)))
                    If n > 0 Then
                        Send(stm, "+OK " & n & " " & val(n))
                    Else
                        Dim r As String = "+OK"
                        For i As Integer = 1 To box.Count
                            If Not dele.Contains(i) Then r &= vbCrLf & i & " " & val(i)
                        Next
                        Send(stm, r & vbCrLf & ".")
                    End If
                Case "RETR", "TOP"
                    If cmd = "TOP" AndAlso (part.Length < 3 OrElse Not IsNumeric(part(2))) Then
                        Send(stm, "-ERR No such message")
                        Continue Do
                    End If
                    Dim msg() As Byte = File.ReadAllBytes(box(n - 1))
                    Dim lines As Integer = If(cmd = "TOP", CInt(part(2)), -1)
                    Dim outp As New MemoryStream, body As Boolean = False, pos As Integer = 0
                    Send(stm, "+OK " & msg.Length & " octets")
                    Do While pos < msg.Length AndAlso Not (body AndAlso lines = 0)
                        Dim e As Integer = Array.IndexOf(msg, CByte(10), pos)
                        If e < 0 Then e = msg.Length - 1
                        If msg(pos) = 46 Then outp.WriteByte(46)
                        outp.Write(msg, pos, e - pos + 1)
                        If body Then lines -= 1
                        If e - pos <= 1 Then body = True
                        pos = e + 1
                    Loop
                    If outp.Length > 0 AndAlso msg(pos - 1) <> 10 Then outp.Write(New Byte() {13, 10}, 0, 2)
                    outp.Write(Encoding.ASCII.GetBytes("." & vbCrLf), 0, 3)
                    stm.Write(outp.ToArray, 0, CInt(outp.Length))
                Case "DELE"
                    dele.Add(n)
                    Send(stm, "+OK Deleted")
                Case "NOOP"
                    Send(stm, "+OK")
                Case "RSET"
                    dele.Clear()
                    Send(stm, "+OK")
                Case "QUIT"
                    For Each i As Integer In dele
                        File.Delete(box(i - 1))
                    Next
                    Send(stm, "+OK Bye")
                    Return
                Case Else
                    Send(stm, "-ERR Unknown command")
            End Select
        Loop
    End Sub

    '----------------------------------------------------------------------------
    ' Lines

    Private Shared Sub Send(stm As Stream, text As String)
        Dim b() As Byte = Encoding.ASCII.GetBytes(text & vbCrLf)
        stm.Write(b, 0, b.Length)
        stm.Flush()
    End Sub

    ''' <summary>One line with its CRLF, or Nothing when the peer has closed.</summary>
    Private Shared Function ReadLine(stm As Stream) As Byte()
        Dim buf As New MemoryStream
        Do
            Dim c As Integer = stm.ReadByte()
            If c < 0 Then Return If(buf.Length > 0, buf.ToArray, Nothing)
            buf.WriteByte(CByte(c))
            If c = 10 Then Return buf.ToArray
        Loop
    End Function

    Private Shared Function ReadText(stm As Stream) As String
        Dim b() As Byte = ReadLine(stm)
        Return If(b Is Nothing, Nothing, Encoding.ASCII.GetString(b).TrimEnd(vbCr, vbLf))
    End Function

End Class
