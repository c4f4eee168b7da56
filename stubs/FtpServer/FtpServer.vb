' Stand-in for the vendor's FTP server (Kyotu's vendor host), which can't be had here.
' Listens on 127.0.0.1, accepts one account and serves one folder laid out as the program expects:
' contactmail/payment/conectchek.txt, contactmail/runningiff/, contactmail/newap/, contactmail/regist/.
' The payment folder holds no user's payment record. Data connections: active (PORT) and passive (PASV).
' LIST lines are Unix-style with the file name from column 61.
' Usage: FtpServer.exe folder user pass [port]
Public Class FtpServer

    Private Root As String
    Private User As String
    Private Pass As String

    Public Shared Sub Main(args() As String)
        Start(args(0), args(1), args(2), If(args.Length > 3, CInt(args(3)), 21))
        Console.WriteLine("FtpServer: port " & If(args.Length > 3, args(3), "21") & ", folder " & args(0))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>Lays out the folder when missing, listens and returns at once.</summary>
    Public Shared Function Start(folder As String, user As String, pass As String, port As Integer) As TcpListener
        Dim srv As New FtpServer With {.Root = Path.GetFullPath(folder), .User = user, .Pass = pass}
        For Each d As String In {"payment", "runningiff", "newap", "regist"}
            Directory.CreateDirectory(Path.Combine(srv.Root, "contactmail", d))
        Next
        Dim chek As String = Path.Combine(srv.Root, "contactmail", "payment", "conectchek.txt")
        If Not File.Exists(chek) Then File.WriteAllText(chek, "OK" & vbCrLf)
        Dim lsn As New TcpListener(IPAddress.Loopback, port)
        lsn.Start()
        Dim th As New Thread(Sub()
                                 Do
                                     Dim cli As TcpClient
                                     Try
                                         cli = lsn.AcceptTcpClient()
                                     Catch ex As Exception
                                         Return
                                     End Try
                                     Dim w As New Thread(Sub()
                                                             Try
                                                                 srv.Session(cli.GetStream())
                                                             Catch ex As Exception
                                                             Finally
                                                                 cli.Close()
                                                             End Try
                                                         End Sub) With {.IsBackground = True}
                                     w.Start()
                                 Loop
                             End Sub) With {.IsBackground = True}
        th.Start()
        Return lsn
    End Function

    Private Sub Session(stm As NetworkStream)
        Dim rd As New StreamReader(stm, Encoding.UTF8)
        Dim name As String = "", logged As Boolean = False
        Dim cwd As String = "/"
        Dim active As IPEndPoint = Nothing, passive As TcpListener = Nothing
        Send(stm, "220 FTP stand-in ready")
        Do
            Dim line As String = rd.ReadLine()
            If line Is Nothing Then Return
            Dim sp As Integer = line.IndexOf(" "c)
            Dim cmd As String = If(sp < 0, line, line.Substring(0, sp)).ToUpper
            Dim arg As String = If(sp < 0, "", line.Substring(sp + 1))
            If Not logged AndAlso cmd <> "USER" AndAlso cmd <> "PASS" AndAlso cmd <> "QUIT" Then
                Send(stm, "530 Not logged in")
                Continue Do
            End If
            Select Case cmd
                Case "USER"
                    name = arg
                    Send(stm, "331 Password required")
                Case "PASS"
                    logged = name = User AndAlso arg = Pass
                    Send(stm, If(logged, "230 Logged in", "530 Login incorrect"))
                Case "PWD"
                    Send(stm, "257 """ & cwd & """")
                Case "CWD"
                    Dim d As String = Combine(cwd, arg)
                    If Directory.Exists(Local(d)) Then
                        cwd = d
                        Send(stm, "250 OK")
                    Else
                        Send(stm, "550 No such directory")
                    End If
                ' TYPE and OPTS are only acknowledged, and every transfer sends the file's bytes
                ' unchanged. A standard FTP server converts line endings in TYPE A (ASCII) mode.
                Case "TYPE", "OPTS"
                    Send(stm, "200 OK")
                Case "PORT"
                    Dim n() As String = arg.Split(","c)
                    active = New IPEndPoint(IPAddress.Parse(String.Join(".", n, 0, 4)), CInt(n(4)) * 256 + CInt(n(5)))
                    Send(stm, "200 PORT OK")
                Case "PASV"
                    passive = New TcpListener(IPAddress.Loopback, 0)
                    passive.Start()
                    Dim p As Integer = CType(passive.LocalEndpoint, IPEndPoint).Port
                    ' The reply always gives 127,0,0,1 and the listener is bound to loopback. Only
                    ' a client on the same machine can open this data connection, while a real
                    ' server gives its own public address.
                    Send(stm, "227 Entering Passive Mode (127,0,0,1," & (p \ 256) & "," & (p Mod 256) & ")")
                Case "MDTM"
                    Dim f As String = Local(Combine(cwd, arg))
                    If File.Exists(f) Then
                        Send(stm, "213 " & File.GetLastWriteTimeUtc(f).ToString("yyyyMMddHHmmss"))
                    Else
                        Send(stm, "550 File not found")
                    End If
                ' These are the only commands that move data. RETR, NOOP, MODE and STRU, which RFC
                ' 959 lists for a minimum server, fall to 502 here.
                Case "LIST", "STOR"
                    Dim target As String = Local(Combine(cwd, arg))
                    If Not Directory.Exists(If(cmd = "LIST", target, Path.GetDirectoryName(target))) Then
                        Send(stm, "550 Not found")
                        Continue Do
                    End If
                    Send(stm, "150 Opening data connection")
                    Dim data As TcpClient
                    If passive IsNot Nothing Then
                        data = passive.AcceptTcpClient()
                        passive.Stop()
                        passive = Nothing
                    Else
                        data = New TcpClient()
                        data.Connect(active)
                    End If
                    Using ds As NetworkStream = data.GetStream()
                        If cmd = "STOR" Then
                            Using fs As FileStream = File.Create(target)
                                ds.CopyTo(fs)
                            End Using
                        Else
                            Dim b() As Byte = Encoding.UTF8.GetBytes(Listing(target))
                            ds.Write(b, 0, b.Length)
                        End If
                    End Using
                    data.Close()
                    Send(stm, "226 Transfer complete")
                Case "QUIT"
                    Send(stm, "221 Bye")
                    Return
                Case Else
                    Send(stm, "502 Command not implemented")
            End Select
        Loop
    End Sub

    ''' <summary>One Unix-style line a folder, then a file, the name at column 61.</summary>
    Private Shared Function Listing(dir As String) As String
        Dim sb As New StringBuilder
        For Each d As String In Directory.GetDirectories(dir).OrderBy(Function(x) x)
            sb.Append(("drwxr-xr-x   1 ftp      ftp      " & "0".PadLeft(14) & " " &
                Directory.GetLastWriteTimeUtc(d).ToString("MMM dd HH:mm", Globalization.CultureInfo.InvariantCulture)).PadRight(61)).Append(Path.GetFileName(d)).Append(vbCrLf)
        Next
        For Each f As String In Directory.GetFiles(dir).OrderBy(Function(x) x)
            Dim fi As New FileInfo(f)
            Dim head As String = "-rw-r--r--   1 ftp      ftp      " & fi.Length.ToString.PadLeft(14) & " " &
                fi.LastWriteTimeUtc.ToString("MMM dd HH:mm", Globalization.CultureInfo.InvariantCulture)
            sb.Append(head.PadRight(61)).Append(fi.Name).Append(vbCrLf)
        Next
        Return sb.ToString
    End Function

    Private Shared Function Combine(cwd As String, arg As String) As String
        If arg.StartsWith("/") Then Return arg
        Return cwd.TrimEnd("/"c) & "/" & arg
    End Function

    Private Function Local(p As String) As String
        Return Path.Combine(Root, p.TrimStart("/"c))
    End Function

    Private Shared Sub Send(stm As Stream, text As String)
        Dim b() As Byte = Encoding.UTF8.GetBytes(text & vbCrLf)
        stm.Write(b, 0, b.Length)
    End Sub

End Class
