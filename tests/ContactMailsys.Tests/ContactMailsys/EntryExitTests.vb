Imports ContactMailsys

''' <summary>Entry and exit on the main window: card touch, manual entry from a name label, mail stop/start, reset, labels.</summary>
<Collection("app")>
Public Class EntryExitTests
    ''' <summary>
    ''' Shared across the "app" collection; its Reset in the constructor wipes the data folder and
    ''' the received mails, so each test starts from the shipped schema with an empty mailbox.
    ''' </summary>
    Private ReadOnly App As AppFixture
    ''' <summary>
    ''' A temp file whose path is put in FELICA_READER; Touch writes a card IDm into it, and an
    ''' empty file means no card is on the reader.
    ''' </summary>
    Private ReadOnly Reader As String = Path.GetTempFileName
    ''' <summary>
    ''' The IDm given to the seeded student as its card id, while its card number stays "0001"; the
    ''' name label (PanelInfo.Controls(Card)) and the history rows are keyed by this value.
    ''' </summary>
    Private Const Card As String = "0123456789ABCDEF"

    ''' <summary>
    ''' xUnit builds a new instance for every test, so the Reset here runs before each one; the
    ''' environment variable is process-wide, so the child process started by the card-touch test
    ''' inherits it.
    ''' </summary>
    Public Sub New(fixture As AppFixture)
        App = fixture
        App.Reset()
        Environment.SetEnvironmentVariable("FELICA_READER", Reader)
    End Sub

    ''' <summary>The school with 1 s card polling and a 2 s repeat guard; one student with in/out mail on.</summary>
    Private Sub Seed(cardReader As Boolean, Optional port As Integer = 587, Optional outPort As Integer = 0)
        ' The setting date is 10 days back, inside the window that the 31-day seed in the
        ' trial-ended test falls outside; port applies to all five mail kinds.
        Dim s As SQLSysTemMst = App.SeedSchool(10, port:=port)
        ' Only the exit mail is moved off the common port; 0 leaves exit on the same port as the
        ' others.
        If outPort <> 0 Then s.mdb_MailOutPort = outPort
        ' SeedSchool stores "False" and a Timer3 of 5, so the row is updated after the add;
        ' CStr(True) gives "True", the same string form SeedSchool uses.
        s.mdb_CardReader = CStr(cardReader)
        s.mdb_Timer3 = 2
        s.SystemMst_UpDate()
        ' A non-empty mail turns on both in/out and notice sending for address 1 in SeedStudent.
        App.SeedStudent("0001", "山田", 10, 10, cardId:=Card, mail:="parent@example.com")
    End Sub

    Private Shared Function Start() As MainForm
        Dim f As MainForm = Ui.ShowMain()
        ' The start button raises a confirmation box; PerformClick blocks inside its modal loop,
        ' where the Ui timer keeps ticking and answers it from the queue passed to Ui.Run.
        f.BtnStart.PerformClick()
        Ui.Pump()
        Return f
    End Function

    ''' <summary>Puts the card on the reader (or takes it off) and lets the polling timer see it.</summary>
    Private Shared Sub Touch(idm As String, Optional ms As Integer = 1300)
        ' The default 1300 ms is longer than the 1 s polling interval (Timer2 = 1), so at least
        ' one poll sees the new content.
        File.WriteAllText(Environment.GetEnvironmentVariable("FELICA_READER"), idm)
        Ui.Wait(ms)
    End Sub

    ''' <summary>The entry/exit history rows of this month: card, kind (1 entry, 3 exit), day.</summary>
    Private Shared Function Records() As List(Of String)
        Dim rows As New List(Of String)
        ' Rows are read by the month key "yyyy/MM"; each becomes card id, kind and day joined,
        ' e.g. Card & "1" & "yyyyMMdd" for an entry.
        Dim r As System.Data.SqlServerCe.SqlCeDataReader = New SQLinoutrecord().InOutrecordNext_Read(Format(Date.Now, "yyyy/MM"))
        Do While r.Read()
            rows.Add(r("CardId").ToString & r("InOutkbn").ToString & r("InDay").ToString)
        Loop
        Return rows
    End Function

    ''' <summary>
    ''' The UI job runs in a separate mono process; this test only checks its exit code and then
    ''' what reached the mailbox and the database.
    ''' </summary>
    <Fact>
    Public Sub CardTouch_EntryExitReEntryWithMailsAndRepeatGuard()
        ' Exit mails go out over SSL (465), entry mails over STARTTLS (587).
        Seed(True, outPort:=465)
        ' The job runs as the program does: in a process of its own from the exe's folder, which an
        ' exception on a background thread ends (the entry/exit sound loads on one); the test host survives it.
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & GetType(EntryExitTests).Assembly.Location & """") With {
            .UseShellExecute = False, .RedirectStandardError = True, .WorkingDirectory = Path.GetDirectoryName(GetType(MainForm).Assembly.Location)})
        ' Reading all of stderr before WaitForExit keeps the child from blocking on a full pipe;
        ' the text becomes the failure message if the exit code is not 0.
        Dim err As String = p.StandardError.ReadToEnd
        p.WaitForExit()
        Assert.True(p.ExitCode = 0, err)
        Dim m As List(Of Received) = App.Mails
        ' Three mails in touch order: entry, exit, re-entry; the repeat touch inside the guard
        ' sends nothing.
        Assert.Equal({"Inの件名", "Outの件名", "Inの件名"}, m.Select(Function(x) x.Subject))
        Assert.Equal({"parent@example.com"}, m(0).Rcpt)
        ' Entry mails go to 587, and the server marks a STARTTLS session as ESMTPS in the Received
        ' header, which is what Tls tests.
        Assert.True(m(0).Tls)
        Assert.Equal("入室　山田" & vbCrLf & "Inの本文", m(0).Body)
        Dim c As New SQLCardID
        c.CardID_Get(Card)
        ' After the re-entry the card row holds the new entry time as HH:mm and the earlier exit
        ' time is cleared.
        Assert.Equal(Format(Date.Now, "HH:mm"), c.mdb_InRoom)
        Assert.Equal("", c.mdb_OutRoom)
        Dim day As String = Format(Date.Now, "yyyyMMdd")
        ' Three rows, not four, so the guarded repeat adds no row; both entry rows come before the
        ' exit row, so the expected list follows the query's order, not touch order (1, 3, 1).
        Assert.Equal({Card & "1" & day, Card & "1" & day, Card & "3" & day}, Records())
    End Sub

    ''' <summary>Entry, a repeat touch inside the guard, exit, entry again (run by Program.Main).</summary>
    Public Shared Sub CardTouchJob()
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As MainForm = Start()
                                 Touch(Card)
                                 Assert.Equal("入室", f.LabelInOutRoom.Text)
                                 Assert.Equal("山田さん", f.LabelName.Text)
                                 Assert.Equal(Drawing.Color.Gold, f.PanelInfo.Controls(Card).BackColor)
                                 ' The card stays on for 1000 ms, inside the 2 s guard (Timer3 =
                                 ' 2), so the in-count must stay at 1.
                                 Touch(Card, 1000)
                                 Assert.Equal("1", f.LabelInCnt.Text)
                                 ' Taking the card off for 2200 ms runs out the 2 s guard, so the
                                 ' next touch counts as exit.
                                 Touch("", 2200)
                                 Touch(Card)
                                 Assert.Equal("退室", f.LabelInOutRoom.Text)
                                 Assert.Equal("1", f.LabelOutCnt.Text)
                                 Assert.Equal(Drawing.Color.DodgerBlue, f.PanelInfo.Controls(Card).BackColor)
                                 Touch("", 2200)
                                 Touch(Card)
                                 Assert.Equal("入室", f.LabelInOutRoom.Text)
                                 Assert.Equal("2", f.LabelInCnt.Text)
                             End Sub, DialogResult.Yes)
        ' Only the start confirmation was shown; any other box would make a second message.
        Assert.Single(u.Messages)
    End Sub

    <Fact>
    Public Sub CardTouch_UnregisteredCardSaysSoOnce()
        Seed(True)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As MainForm = Start()
                                 ' 2500 ms lets the poll see the unknown card more than once, yet
                                 ' the expected messages hold a single not-registered box.
                                 Touch("FFFFFFFFFFFFFFFF", 2500)
                                 Assert.Equal("カード未登録エラー", f.LabelName.Text)
                                 Assert.Equal("0", f.LabelInCnt.Text)
                             End Sub, DialogResult.Yes)
        Assert.Equal({"あんしんメール入退室配信ソフトを開始します。　宜しいですか？　　", "　カードが登録されていません。　"}, u.Messages)
    End Sub

    <Fact>
    Public Sub MailStop_RecordsWithoutMailUntilStartedAgain()
        Seed(True)
        Ui.Run(Sub(ui)
                   Dim f As MainForm = Start()
                   f.メール停止ToolStripMenuItem.PerformClick()
                   Assert.Equal("入退室メール配信停止中", f.LabelReaderIff.Text)
                   Touch(Card)
                   Assert.Equal("1", f.LabelInCnt.Text)
                   Assert.Empty(App.Mails)
                   f.メール開始ToolStripMenuItem.PerformClick()
                   Assert.False(f.LabelReaderIff.Visible)
                   Touch("", 2200)
                   Touch(Card)
                   Assert.Equal("1", f.LabelOutCnt.Text)
               End Sub, DialogResult.Yes, DialogResult.Yes, DialogResult.Yes)
        Assert.Equal("Outの件名", App.Mails.Single.Subject)
    End Sub

    <Fact>
    Public Sub ManualEntry_FromNameLabel_RecordsAndMailsOverSsl()
        ' Card reader off and all mail on 465, so the mails here travel over SSL from the start.
        Seed(False, 465)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As MainForm = Ui.ShowMain()
                                 Dim label As Control = f.PanelInfo.Controls(Card)
                                 Dim rightClick As New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)
                                 ' OnMouseDown is protected, so it is called by reflection; the
                                 ' right button is what the label's context menu reacts to.
                                 GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(label, {rightClick})
                                 ' Used before the system is started, this is refused with a
                                 ' message box, answered by the first OK.
                                 f.あんしんメール配信.PerformClick()
                                 f.BtnStart.PerformClick()
                                 Ui.Pump()
                                 f.あんしんメール配信.PerformClick()
                                 Assert.Equal("入室", f.LabelInOutRoom.Text)
                                 Assert.Equal("1", f.LabelInCnt.Text)
                                 ' Waiting past the 2 s guard so the second manual send counts as
                                 ' exit, not a repeat.
                                 Ui.Wait(2200)
                                 f.あんしんメール配信.PerformClick()
                                 Assert.Equal("退室", f.LabelInOutRoom.Text)
                                 f.ContextMenuStrip2.Close()
                             End Sub, DialogResult.OK, DialogResult.Yes, DialogResult.Yes, DialogResult.Yes)
        Assert.Equal("　システム停止中です。　あんしんメールを送信出来ません。　", u.Messages(0))
        Assert.Equal({"Inの件名", "Outの件名"}, App.Mails.Select(Function(x) x.Subject))
        ' StartsWith, since more text follows the template body in this mail.
        Assert.StartsWith("入室　山田" & vbCrLf & "Inの本文" & vbCrLf, App.Mails(0).Body)
        Assert.Equal({Card & "1" & Format(Date.Now, "yyyyMMdd"), Card & "3" & Format(Date.Now, "yyyyMMdd")}, Records())
    End Sub

    <Fact>
    Public Sub Reset_ClearsEntryAndExit_CountsFollowAtNextStart()
        App.SeedSchool(10)
        ' Seeded with both an entry time and an exit time, so the menu has something to clear.
        App.SeedStudent("0001", "山田", 10, 10, "15:00", "17:00")
        Ui.Run(Sub(ui)
                   Dim f As MainForm = Ui.ShowMain()
                   f.入退室初期化IToolStripMenuItem1.PerformClick()
                   ' The in-count still shows 1 after the reset; it only drops at the next start
                   ' of the form.
                   Assert.Equal("1", f.LabelInCnt.Text)
               End Sub, DialogResult.Yes)
        Dim c As New SQLCardID
        c.CardID_Get("0001")
        Assert.Equal("", c.mdb_InRoom & c.mdb_OutRoom)
        ' A new Run thread gets a new default MainForm, whose load reads the cleared rows and
        ' shows 0.
        Ui.Run(Sub(ui) Assert.Equal("0", Ui.ShowMain().LabelInCnt.Text))
    End Sub

    <Fact>
    Public Sub NameLabels_DragAlignSaveAndDoubleClick()
        App.SeedSchool(10)
        App.SeedStudent("0001", "山田", 240, 84)
        App.SeedStudent("0002", "佐藤", 10, 10)
        App.SeedStudent("0003", "鈴木", 125, 47)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Ui.Run(Sub(ui)
                   Dim f As MainForm = Ui.ShowMain()
                   Dim label As Control = f.PanelInfo.Controls("0002")
                   ' Dragging from (5,5) to (45,25) with the left button held moves the label by
                   ' (40,20), from (10,10) to (50,30).
                   GetType(Control).GetMethod("OnMouseDown", flags).Invoke(label, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                   GetType(Control).GetMethod("OnMouseMove", flags).Invoke(label, {New MouseEventArgs(MouseButtons.Left, 0, 45, 25, 0)})
                   Assert.Equal(New Drawing.Point(50, 30), label.Location)
                   ' Aligning orders the labels by their y (0002 at 30, 0003 at 47, 0001 at 84)
                   ' and places them at x 10 on the y slots 10, 47 and 84, 37 px apart.
                   f.名前ラベル整列.PerformClick()
                   Assert.Equal(New Drawing.Point(10, 10), label.Location)
                   Assert.Equal(New Drawing.Point(10, 47), f.PanelInfo.Controls("0003").Location)
                   Assert.Equal(New Drawing.Point(10, 84), f.PanelInfo.Controls("0001").Location)
                   GetType(Control).GetMethod("OnDoubleClick", flags).Invoke(f.PanelInfo.Controls("0003"), {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
                   Dim m As CardMaintenance = Global.ContactMailsys.My.MyProject.Forms.CardMaintenance
                   Assert.True(m.Visible)
                   Assert.Equal("修正", m.LabelMode.Text)
                   Assert.Equal("鈴木", m.TextName.Text)
               End Sub)
        ' A fresh main form shows the aligned position, so aligning also saved the locations.
        Ui.Run(Sub(ui) Assert.Equal(New Drawing.Point(10, 84), Ui.ShowMain().PanelInfo.Controls("0001").Location))
    End Sub
End Class
