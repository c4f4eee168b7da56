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

    Public Sub New()
        If Directory.Exists(Data) AndAlso Not Directory.Exists(Kept) Then Directory.Move(Data, Kept)
        StartFtp()
    End Sub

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
    Public Function SeedSchool(settingDaysAgo As Integer, Optional lastDay As String = Nothing) As SQLSysTemMst
        Dim s As New SQLSysTemMst
        s.mdb_PlnaName = "テスト塾"
        s.mdb_MailInSubject = "入室のお知らせ"
        s.mdb_MailOutSubject = "退室のお知らせ"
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

    ''' <summary>A student, through the program's own CardID_Add.</summary>
    Public Sub SeedStudent(cardNo As String, name As String, x As Integer, y As Integer, Optional inRoom As String = "", Optional outRoom As String = "")
        Dim c As New SQLCardID
        c.mdb_CardNo = cardNo
        c.mdb_Name = name
        c.mdb_InRoom = inRoom
        c.mdb_OutRoom = outRoom
        c.mdb_LocationX = x
        c.mdb_LocationY = y
        Assert.True(c.CardID_Add(cardNo))
    End Sub
End Class

<CollectionDefinition("app")>
Public Class AppCollection
    Implements ICollectionFixture(Of AppFixture)
End Class

''' <summary>
''' Runs a job on forms on its own STA thread (so the program's default form instances are new),
''' answers each message box or other modal dialog it raises in turn (OK when no answer is left)
''' and keeps their texts (a dialog's name for other dialogs).
''' </summary>
Public Class Ui
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Answers As New Queue(Of DialogResult)

    Public Shared Function Run(job As Action(Of Ui), ParamArray answers() As DialogResult) As Ui
        Dim u As New Ui
        For Each a As DialogResult In answers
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
            If f.Visible AndAlso f.Modal Then
                Dim text As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(If(text Is Nothing, f.Name, CStr(text.GetValue(f))))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue, DialogResult.OK)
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

    ''' <summary>The main window as the program makes it (its default instance), shown.</summary>
    Public Shared Function ShowMain() As MainForm
        Dim f As MainForm = Global.ContactMailsys.My.MyProject.Forms.MainForm
        f.Show()
        Pump()
        Return f
    End Function
End Class
