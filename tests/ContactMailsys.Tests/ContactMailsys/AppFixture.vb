Imports ContactMailsys

''' <summary>
''' The program's data folder (Personal folder + Dormevel/ContactMailsys), laid out anew for each
''' test as the start command does; a folder that was there before the tests is put back at the end.
''' The vendor's FTP server stand-in runs on port 21 over a folder of its own.
''' </summary>
Public Class AppFixture
    Implements IDisposable
    Public Shared ReadOnly Data As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Dormevel", "ContactMailsys")
    Private Shared ReadOnly Kept As String = Data & ".before-tests"
    Public ReadOnly Vendor As String = Path.Combine(Path.GetTempPath, "vendor_" & Path.GetRandomFileName, "contactmail")
    Private Ftp As Net.Sockets.TcpListener
    ''' <summary>Where the mail-server stand-in (SMTP 587, SMTP over SSL 465) keeps what it receives.</summary>
    Public ReadOnly Mailbox As String = Path.Combine(Path.GetTempPath, "mailbox_" & Path.GetRandomFileName)

    Public Sub New()
        If Directory.Exists(Data) AndAlso Not Directory.Exists(Kept) Then Directory.Move(Data, Kept)
        StartFtp()
        Stubs.MailServer.Start(Mailbox, MailFixture.User, MailFixture.Pass, 587, 465, 0, 0, Path.Combine(MailFixture.RepoRoot, "stubs", "cert", "localhost.pfx"))
    End Sub

    ''' <summary>The mails received so far, oldest first.</summary>
    Public Function Mails() As List(Of Received)
        Return Directory.GetFiles(Mailbox, "*.eml").OrderBy(Function(f) f).Select(Function(f) New Received(f)).ToList
    End Function

    Public Sub StartFtp()
        Ftp = Stubs.FtpServer.Start(Path.GetDirectoryName(Vendor), Kyotu.cstUserid, Kyotu.cstPass, 21)
    End Sub

    Public Sub StopFtp()
        Ftp.Stop()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ftp.Stop()
        If Directory.Exists(Data) Then Directory.Delete(Data, True)
        If Directory.Exists(Kept) Then Directory.Move(Kept, Data)
    End Sub

    ''' <summary>A fresh data folder: the shipped ini, the database made from the shipped schema, the backup folder.</summary>
    Public Sub Reset()
        If Directory.Exists(Data) Then Directory.Delete(Data, True)
        For Each f As String In Directory.GetFiles(Mailbox)
            File.Delete(f)
        Next
        Dim src As String = Path.Combine(MailFixture.RepoRoot, "001_ContactMailsys", "src", "data")
        Directory.CreateDirectory(Path.Combine(Data, "ini"))
        Directory.CreateDirectory(Path.Combine(Data, "DBBackUp"))
        File.Copy(Path.Combine(src, "ContactMailsys.ini"), Path.Combine(Data, "ini", "ContactMailsys.ini"))
        Dim db As String = Path.Combine(Data, "DB", "ContactMailsysDB.sdf")
        Directory.CreateDirectory(Path.GetDirectoryName(db))
        File.WriteAllBytes(db, New Byte() {})
        Kyotu.cstOleDB = "Data Source=" & db & ";"
        Dim cn As New System.Data.SqlServerCe.SqlCeConnection With {.ConnectionString = Kyotu.cstOleDB}
        cn.Open()
        Call New System.Data.SqlServerCe.SqlCeCommand(File.ReadAllText(Path.Combine(src, "schema.sql")), cn).ExecuteNonQuery()
        cn.Close()
    End Sub

    ''' <summary>The school master row, through the program's own SystemMst_Add.</summary>
    Public Function SeedSchool(settingDaysAgo As Integer, Optional lastDay As String = Nothing, Optional port As Integer = 587) As SQLSysTemMst
        Dim s As New SQLSysTemMst
        s.mdb_PlnaName = "テスト塾"
        For Each k As String In {"In", "Out", "Correction", "Contact", "Regist"}
            CallByName(s, "mdb_Mail" & k & "Subject", CallType.Let, k & "の件名")
            CallByName(s, "mdb_Mail" & k & "Body", CallType.Let, k & "の本文")
            CallByName(s, "mdb_Mail" & k & "Address", CallType.Let, MailFixture.User)
            CallByName(s, "mdb_Mail" & k & "Host", CallType.Let, "localhost")
            CallByName(s, "mdb_Mail" & k & "Port", CallType.Let, port)
            CallByName(s, "mdb_Mail" & k & "User", CallType.Let, MailFixture.User)
            CallByName(s, "mdb_Mail" & k & "Password", CallType.Let, MailFixture.Pass)
        Next
        s.mdb_Timer2 = 1
        s.mdb_Timer3 = 5
        s.mdb_Color = "16777215"
        s.mdb_CardReader = "False"
        s.mdb_MailAddName = "True"
        s.mdb_SettingDate = Format(Date.Now.AddDays(-settingDaysAgo), "yyyyMMdd")
        s.mdb_LastDay = If(lastDay, Format(Date.Now, "yyyyMMdd"))
        s.mdb_RegistrationDate = ""
        s.mdb_UserCD = ""
        s.mdb_HDVolNo = ""
        Assert.True(s.SystemMst_Add())
        Return s
    End Function

    ''' <summary>Gives the entry mail the other port, so a route taken by the wrong setting fails.</summary>
    Public Sub OtherInPort(port As Integer)
        Dim s As New SQLSysTemMst
        s.SystemMst_Get()
        s.mdb_MailInPort = If(port = 587, 465, 587)
        s.SystemMst_UpDate()
    End Sub

    ''' <summary>A student, through the program's own CardID_Add.</summary>
    Public Sub SeedStudent(cardNo As String, name As String, x As Integer, y As Integer, Optional inRoom As String = "", Optional outRoom As String = "",
                           Optional cardId As String = Nothing, Optional mail As String = "")
        Dim c As New SQLCardID
        c.Mdb_Init()
        c.mdb_Mail1 = mail
        c.mdb_InOutMailSend1 = CStr(mail <> "")
        c.mdb_NoticeMailSend1 = CStr(mail <> "")
        c.mdb_CardNo = cardNo
        c.mdb_Name = name
        c.mdb_InRoom = inRoom
        c.mdb_OutRoom = outRoom
        c.mdb_LocationX = x
        c.mdb_LocationY = y
        Assert.True(c.CardID_Add(If(cardId, cardNo)))
    End Sub
End Class

''' <summary>A mail the stand-in kept: envelope recipients, whether it came over TLS, decoded subject and body text.</summary>
Public Class Received
    Public ReadOnly Rcpt As New List(Of String)
    Public ReadOnly Subject As String
    Public ReadOnly Body As String
    Public ReadOnly Tls As Boolean

    Public Sub New(file As String)
        Dim raw As String = IO.File.ReadAllText(file, Encoding.ASCII)
        Dim cut As Integer = raw.IndexOf(vbCrLf & vbCrLf)
        Dim head As String = Regex.Replace(raw.Substring(0, cut), "\r\n[ \t]+", " ")
        For Each m As Match In Regex.Matches(head, "^X-Envelope-To: <(.*)>", RegexOptions.Multiline)
            Rcpt.Add(m.Groups(1).Value.TrimEnd(ChrW(13)))
        Next
        Tls = head.Contains("Received: by localhost with ESMTPS")
        Subject = Regex.Replace(Regex.Match(head, "^Subject: ([^\r\n]*)", RegexOptions.Multiline).Groups(1).Value,
                                "=\?([^?]+)\?([BbQq])\?([^?]*)\?=\s*", Function(w) Words(w.Groups(1).Value, w.Groups(2).Value, w.Groups(3).Value))
        Dim charset As String = Regex.Match(head, "charset=""?([^"";\s]+)", RegexOptions.IgnoreCase).Groups(1).Value
        Dim bytes() As Byte = Encoding.ASCII.GetBytes(raw.Substring(cut + 4))
        If Regex.IsMatch(head, "Content-Transfer-Encoding: base64", RegexOptions.IgnoreCase) Then bytes = Convert.FromBase64String(raw.Substring(cut + 4))
        Body = Encoding.GetEncoding(If(charset = "", "ISO-2022-JP", charset)).GetString(bytes)
    End Sub

    Private Shared Function Words(charset As String, kind As String, text As String) As String
        If kind.ToUpper = "B" Then Return Encoding.GetEncoding(charset).GetString(Convert.FromBase64String(text))
        Dim b As New List(Of Byte)
        Dim i As Integer = 0
        Do While i < text.Length
            If text(i) = "="c Then
                b.Add(Convert.ToByte(text.Substring(i + 1, 2), 16))
                i += 3
            Else
                b.Add(CByte(AscW(If(text(i) = "_"c, " "c, text(i)))))
                i += 1
            End If
        Loop
        Return Encoding.GetEncoding(charset).GetString(b.ToArray)
    End Function
End Class

<CollectionDefinition("app")>
Public Class AppCollection
    Implements ICollectionFixture(Of AppFixture)
End Class

''' <summary>
''' Runs a job on forms on its own STA thread (so the program's default form instances are new),
''' answers each message box or other modal dialog it raises in turn (OK when no answer is left; a
''' text answer is typed into an InputBox) and keeps their texts (a dialog's name or title for others).
''' </summary>
Public Class Ui
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Answers As New Queue(Of Object)
    Private ReadOnly Seen As New Dictionary(Of Form, Integer)

    Public Shared Function Run(job As Action(Of Ui), ParamArray answers() As Object) As Ui
        Dim u As New Ui
        For Each a As Object In answers
            u.Answers.Enqueue(a)
        Next
        Dim err As Exception = Nothing
        Dim th As New Thread(Sub()
                                 Dim t As New Windows.Forms.Timer With {.Interval = 100}
                                 AddHandler t.Tick, Sub() u.AnswerBoxes()
                                 t.Start()
                                 Try
                                     job(u)
                                 Catch ex As Exception
                                     err = ex
                                 Finally
                                     t.Stop()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                         f.Dispose()
                                     Next
                                 End Try
                             End Sub)
        th.SetApartmentState(ApartmentState.STA)
        th.Start()
        th.Join()
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
        Return u
    End Function

    Private Sub AnswerBoxes()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            ' A dialog is answered on the third tick that sees it shown, so it has drawn itself.
            If Not (f.Visible AndAlso f.Modal) Then
                Seen.Remove(f)
                Continue For
            End If
            Seen(f) = If(Seen.ContainsKey(f), Seen(f), 0) + 1
            If Seen(f) = 3 Then
                Seen.Remove(f)
                Dim text As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(If(text IsNot Nothing, CStr(text.GetValue(f)), If(f.Name <> "", f.Name, f.Text)))
                Dim a As Object = If(Answers.Count > 0, Answers.Dequeue, DialogResult.OK)
                If TypeOf a Is String Then
                    f.Controls.OfType(Of TextBox).First.Text = CStr(a)
                    a = DialogResult.OK
                End If
                f.DialogResult = CType(a, DialogResult)
            End If
        Next
    End Sub

    ''' <summary>Lets the forms handle what is queued for them.</summary>
    Public Shared Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
            Thread.Sleep(20)
        Next
    End Sub

    ''' <summary>Lets the forms and their timers run for the given time.</summary>
    Public Shared Sub Wait(ms As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        Do While Date.Now < until
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>The main window as the program makes it (its default instance), shown.</summary>
    Public Shared Function ShowMain() As MainForm
        Dim f As MainForm = Global.ContactMailsys.My.MyProject.Forms.MainForm
        f.Show()
        Pump()
        Return f
    End Function
End Class
