Imports ContactMailsys

''' <summary>お知らせメール (NoticeMailSend), 入退室訂正メール (CancelInOut) and 入退室リスト (InOutlist) as the menus open them.</summary>
<Collection("app")>
Public Class NoticeCorrectionListTests
    ''' <summary>
    ''' The shared fixture; the constructor resets data and mailbox before every test.
    ''' </summary>
    Private ReadOnly App As AppFixture
    Private Shared ReadOnly Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Public Sub New(fixture As AppFixture)
        App = fixture
        App.Reset()
        ' Clears the reader path a test in another class may have set on the process, so no card
        ' is seen unless a test sets one.
        Environment.SetEnvironmentVariable("FELICA_READER", Nothing)
    End Sub

    ''' <summary>Three families: 1 with notice addresses 1 and 2, 2 with none, 3 with address 3 only.</summary>
    Private Sub SeedFamilies(Optional port As Integer = 587)
        App.SeedSchool(10, port:=port)
        ' Family 1 gets address 1 with in/out and notice sending on, and entry 15:00, exit 17:30.
        App.SeedStudent("1", "山田", 10, 10, "15:00", "17:30", mail:="a@example.com")
        App.SeedStudent("2", "佐藤", 10, 47)
        App.SeedStudent("3", "鈴木", 10, 84)
        Dim c As New SQLCardID
        c.CardID_Get("1")
        ' Address 2 of family 1 is on for both notice and in/out mail.
        c.mdb_Mail2 = "b@example.com"
        c.mdb_NoticeMailSend2 = "True"
        c.mdb_InOutMailSend2 = "True"
        c.CardID_UpDate(0, "1")
        c.CardID_Get("3")
        ' Family 3 has address 3 for notices only; family 2 keeps no address at all.
        c.mdb_Mail3 = "c@example.com"
        c.mdb_NoticeMailSend3 = "True"
        c.CardID_UpDate(0, "3")
    End Sub

    Private Shared Function OpenNotice(main As MainForm) As NoticeMailSend
        main.お知らせメールIToolStripMenuItem.PerformClick()
        Ui.Pump()
        ' The menu shows the form's default instance, so the same object is returned for driving
        ' its controls.
        Return Global.ContactMailsys.My.MyProject.Forms.NoticeMailSend
    End Function

    <Theory>
    <InlineData(True, 587)>
    <InlineData(False, 465)>
    Public Sub Notice_AllFamilies_AllOrRepresentativeAddresses(allAddresses As Boolean, port As Integer)
        SeedFamilies(port)
        Ui.Run(Sub(ui)
                   Dim f As NoticeMailSend = OpenNotice(Ui.ShowMain())
                   ' Family 2 has no notice address and is left out; card numbers show padded to
                   ' four digits.
                   Assert.Equal({"お知らせ登録した全てのお家", "0001  山田さん　のお家", "0003  鈴木さん　のお家"}, f.ComboAddress.Items.Cast(Of String))
                   Assert.Equal("Contactの件名", f.TextMailSubject.Text)
                   ' Address 1 only vs. every notice address of a family; family 3 gets its one
                   ' address either way.
                   f.RadioMail1.Checked = Not allAddresses
                   f.RadioAllMail.Checked = allAddresses
                   f.BtnSend.PerformClick()
               End Sub)
        Dim m As List(Of Received) = App.Mails
        Assert.Equal(If(allAddresses, {"a@example.com", "b@example.com"}, {"a@example.com"}), m(0).Rcpt)
        Assert.Equal({"c@example.com"}, m(1).Rcpt)
        ' Both ports give an encrypted session, whether by STARTTLS (587) or SSL (465).
        Assert.True(m(0).Tls)
        ' One mail per family, not one per address.
        Assert.Equal(2, m.Count)
        ' The name line is added because the seeded mdb_MailAddName is "True".
        Assert.Equal("山田さん" & vbCrLf & "Contactの本文", m(0).Body.TrimEnd())
    End Sub

    <Theory>
    <InlineData(587)>
    <InlineData(465)>
    Public Sub Notice_OneFamily_ByPortRoute(port As Integer)
        SeedFamilies(port)
        ' The entry mail settings now point at the other port, so a notice sent through them would
        ' fail.
        App.OtherInPort(port)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As NoticeMailSend = OpenNotice(Ui.ShowMain())
                                 ' Index 0 is all families, so 2 is the third entry, family 3.
                                 f.ComboAddress.SelectedIndex = 2
                                 ' With the name line off, the body starts with the typed text.
                                 f.CheckMailAddName.Checked = False
                                 f.TextMailBody.Text = "明日は休講です。"
                                 f.BtnSend.PerformClick()
                             End Sub)
        Assert.Equal({" お知らせメールを配信しました。　"}, u.Messages)
        Dim m As Received = App.Mails.Single
        Assert.Equal({"c@example.com"}, m.Rcpt)
        Assert.StartsWith("明日は休講です。", m.Body)
    End Sub

    <Fact>
    Public Sub Notice_ChecksAndTestMail()
        SeedFamilies()
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As NoticeMailSend = OpenNotice(Ui.ShowMain())
                                 f.TextMailBody.Text = ""
                                 f.BtnSend.PerformClick()
                                 f.TextMailSubject.Text = ""
                                 f.BtnTstInMail.PerformClick()
                                 f.ComboAddress.Text = ""
                                 f.BtnSend.PerformClick()
                                 f.TextMailSubject.Text = "テスト"
                                 f.TextMailBody.Text = "本文"
                                 f.BtnTstInMail.PerformClick()
                                 f.BtnTstInMail.PerformClick()
                                 f.BtnTstInMail.PerformClick()
                             End Sub, DialogResult.OK, DialogResult.OK, DialogResult.OK, "", DialogResult.OK, "teacher", DialogResult.OK, "teacher@example.com")
        ' The InputBox has no msgbox_text field, so each one is logged by its title.
        Assert.Equal({" 本文が入力されていません。　", " 件名が入力されていません。　", " 配信先対象が指定されていません。　",
                      "あんしんメール入退室配信ソフト", " キャンセル又は、送信先のメールアドレスが入力されていません。　",
                      "あんしんメール入退室配信ソフト", " テスト送信先のメールアドレスの形式が違います。　",
                      "あんしんメール入退室配信ソフト", " テストメールを配信しました。　"}, u.Messages)
        Dim m As Received = App.Mails.Single
        Assert.Equal({"teacher@example.com"}, m.Rcpt)
        ' The test mail uses a placeholder name in place of a student's.
        Assert.Equal("○○○○さん" & vbCrLf & "本文", m.Body)
    End Sub

    <Fact>
    Public Sub TrialEnded_RefusesNoticeAndCorrection()
        ' 31 days since the setting date, past the 10 used elsewhere, so both menus refuse to open
        ' their forms.
        App.SeedSchool(31)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim main As MainForm = Ui.ShowMain()
                                 main.お知らせメールIToolStripMenuItem.PerformClick()
                                 main.入退室訂正メールToolStripMenuItem.PerformClick()
                                 Assert.False(Application.OpenForms.Cast(Of Form).Any(Function(x) TypeOf x Is NoticeMailSend OrElse TypeOf x Is CancelInOut))
                             End Sub)
        ' The refusals are the second and third dialogs logged; the first is not checked here.
        Assert.Contains("お知らせメールの送信は出来ません", u.Messages(1))
        Assert.Contains("訂正メールの送信は出来ません", u.Messages(2))
    End Sub

    Private Shared Function OpenCorrection(main As MainForm, number As String) As CancelInOut
        main.入退室訂正メールToolStripMenuItem.PerformClick()
        Ui.Pump()
        Dim f As CancelInOut = Global.ContactMailsys.My.MyProject.Forms.CancelInOut
        ' Focus moves into the card number box and then away to the name box; leaving the box is
        ' what fills in the student, as the following asserts expect.
        f.TextCardNo.Focus()
        f.TextCardNo.Text = number
        f.TextName.Focus()
        Return f
    End Function

    ''' <summary>A user's click on a check box: mouse down, the toggle, mouse click.</summary>
    Private Shared Sub Click(box As CheckBox)
        ' CheckBox has no PerformClick; OnClick does the toggle, and the mouse events reach
        ' handlers that listen for them.
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, 3, 3, 0)
        GetType(Control).GetMethod("OnMouseDown", Flags).Invoke(box, {e})
        GetType(Control).GetMethod("OnClick", Flags).Invoke(box, {EventArgs.Empty})
        GetType(Control).GetMethod("OnMouseClick", Flags).Invoke(box, {e})
    End Sub

    <Fact>
    Public Sub Correction_CorrectsEntryTimeAndMails()
        SeedFamilies()
        ' A third address kept without "@" (accepted at the prompt) reaches no one; the others still get the mail.
        Dim kept As New SQLCardID
        kept.CardID_Get("1")
        ' A stored address without "@", with in/out sending on; the expected recipients show it is
        ' skipped.
        kept.mdb_Mail3 = "grandma"
        kept.mdb_InOutMailSend3 = "True"
        kept.CardID_UpDate(0, "1")
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim main As MainForm = Ui.ShowMain()
                                 Dim f As CancelInOut = OpenCorrection(main, "1")
                                 Assert.Equal("山田", f.TextName.Text)
                                 ' The seeded 15:00 and 17:30 show as hour "15" and minute "30";
                                 ' time fields stay disabled until correction is ticked.
                                 Assert.Equal("15", f.NumericInTimeHH.Text)
                                 Assert.Equal("30", f.NumericOutTimeMM.Text)
                                 Assert.False(f.NumericInTimeHH.Enabled)
                                 Click(f.CheckInCorrection)
                                 Assert.True(f.NumericInTimeHH.Enabled)
                                 f.NumericInTimeHH.Value = 14
                                 f.NumericInTimeMM.Value = 5
                                 ' The Yes answer goes to the first box, so the sent message is
                                 ' the second one.
                                 f.BtnUpdate.PerformClick()
                             End Sub, DialogResult.Yes)
        Assert.Equal(" 訂正メールを配信しました。　", u.Messages(1))
        Dim m As Received = App.Mails.Single
        Assert.Equal({"a@example.com", "b@example.com"}, m.Rcpt)
        Assert.True(m.Tls)
        Assert.Equal("Correctionの件名", m.Subject)
        Assert.Equal("入室訂正　山田さん　14:05に、入室しました。" & vbCrLf & "Correctionの本文", m.Body)
        Dim c As New SQLCardID
        c.CardID_Get("1")
        ' The corrected time is stored with seconds, while the untouched exit time keeps its
        ' seeded "17:30".
        Assert.Equal("14:05:00", c.mdb_InRoom)
        Assert.Equal("17:30", c.mdb_OutRoom)
    End Sub

    <Fact>
    Public Sub Correction_CancelEntryOffersExitCancel_OverSsl()
        SeedFamilies(465)
        ' Entry mail moves to 587 while correction mail stays on 465, so the mail shows the
        ' correction setting was used.
        App.OtherInPort(465)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim main As MainForm = Ui.ShowMain()
                                 ' Student 1 has an exit time, and an exited student's label shows
                                 ' DodgerBlue.
                                 Assert.Equal(Drawing.Color.DodgerBlue, main.PanelInfo.Controls("1").BackColor)
                                 Dim f As CancelInOut = OpenCorrection(main, "1")
                                 ' A student without times in between: nothing to cancel, no time shown.
                                 f = OpenCorrection(main, "2")
                                 Assert.False(f.CheckInCancel.Enabled)
                                 ' Student 2 has no times, so the cancel boxes stay disabled and
                                 ' the exit hour shows 0.
                                 Assert.Equal("0", f.NumericOutTimeHH.Text)
                                 f = OpenCorrection(main, "1")
                                 Assert.True(f.CheckInCancel.Enabled And f.CheckOutCancel.Enabled)
                                 ' Cancelling the entry of a student who already left asks to
                                 ' cancel the exit too; the first Yes accepts and ticks the exit
                                 ' cancel.
                                 Click(f.CheckInCancel)
                                 Assert.True(f.CheckOutCancel.Checked)
                                 f.BtnUpdate.PerformClick()
                                 ' With both times cancelled the label goes back to the form's own
                                 ' color.
                                 Assert.Equal(main.BackColor, main.PanelInfo.Controls("1").BackColor)
                             End Sub, DialogResult.Yes, DialogResult.Yes)
        Assert.Equal("　退室済です。　同時に、退室も取り消します。　宜しいですか？　　", u.Messages(0))
        Assert.Equal("入室取消　山田さん" & vbCrLf & "退室取消　山田さん" & vbCrLf & "Correctionの本文", App.Mails.Single.Body.TrimEnd())
        Dim c As New SQLCardID
        c.CardID_Get("1")
        Assert.Equal("", c.mdb_InRoom & c.mdb_OutRoom)
    End Sub

    <Fact>
    Public Sub Correction_CheckBoxRules_AndExitBeforeEntryRefused()
        SeedFamilies()
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As CancelInOut = OpenCorrection(Ui.ShowMain(), "1")
                                 ' Out-cancel and out-correction exclude each other: ticking one
                                 ' clears the other and correction alone enables the time fields.
                                 Click(f.CheckOutCancel)
                                 Click(f.CheckOutCorrection)
                                 Assert.False(f.CheckOutCancel.Checked)
                                 Assert.True(f.NumericOutTimeHH.Enabled)
                                 Click(f.CheckOutCancel)
                                 Assert.False(f.CheckOutCorrection.Checked)
                                 Assert.False(f.NumericOutTimeHH.Enabled)
                                 Click(f.CheckOutCancel)
                                 Click(f.CheckOutCorrection)
                                 ' An exit hour of 14 is before the 15:00 entry, so the update is
                                 ' refused and no mail goes out.
                                 f.NumericOutTimeHH.Value = 14
                                 f.BtnUpdate.PerformClick()
                             End Sub)
        Assert.Equal({"　退室時間が入室時間より前に変更されています。　"}, u.Messages)
        Assert.Empty(App.Mails)
    End Sub

    <Fact>
    Public Sub Correction_LooksUpStudentByCard()
        Dim s As SQLSysTemMst = App.SeedSchool(10)
        ' With the card reader on, the card-read button is shown on the correction form.
        s.mdb_CardReader = "True"
        s.SystemMst_UpDate()
        App.SeedStudent("7", "田中", 10, 10, "08:15", cardId:="0011223344556677")
        App.SeedStudent("8", "中村", 10, 47, "09:00", "10:00", cardId:="8899AABBCCDDEEFF")
        Dim reader As String = Path.GetTempFileName
        File.WriteAllText(reader, "0011223344556677")
        Environment.SetEnvironmentVariable("FELICA_READER", reader)
        Ui.Run(Sub(ui)
                   Dim main As MainForm = Ui.ShowMain()
                   main.入退室訂正メールToolStripMenuItem.PerformClick()
                   Ui.Pump()
                   Dim f As CancelInOut = Global.ContactMailsys.My.MyProject.Forms.CancelInOut
                   Assert.True(f.BtnCardRead.Visible)
                   ' The IDm in the reader file is matched to card id, which fills in card number
                   ' 7 and its entry hour.
                   f.BtnCardRead.PerformClick()
                   Assert.Equal("7", f.TextCardNo.Text)
                   Assert.Equal("田中", f.TextName.Text)
                   Assert.Equal("08", f.NumericInTimeHH.Text)
                   Assert.False(f.CheckOutCancel.Enabled)
                   File.WriteAllText(reader, "8899AABBCCDDEEFF")
                   f.BtnCardRead.PerformClick()
                   ' Student 8 has an exit time, so exit cancel is enabled, unlike student 7.
                   Assert.Equal("10", f.NumericOutTimeHH.Text)
                   Assert.True(f.CheckOutCancel.Enabled)
               End Sub)
    End Sub

    ''' <summary>Entry and exit rows for the given number of students on two days of this month.</summary>
    Private Sub SeedRecords(students As Integer)
        Dim r As New SQLinoutrecord
        r.TabelChek_Get()
        For i As Integer = 1 To students
            ' Each student gets rows on days 02 and 15 of this month, entry at "15:0" & i and exit
            ' at "17:0" & i, so i stays single-digit here.
            For Each day As String In {"02", "15"}
                r.mdb_CardNo = CStr(i)
                r.mdb_Name = "生徒" & i
                r.mdb_InDay = Format(Date.Now, "yyyyMM") & day
                r.mdb_InOutkbn = "1"
                r.mdb_InOutroom = "15:0" & i
                r.InOutrecord_Add(CStr(i))
                r.mdb_InOutkbn = "3"
                r.mdb_InOutroom = "17:0" & i
                r.InOutrecord_Add(CStr(i))
            Next
        Next
    End Sub

    Private Shared Function OpenList(main As MainForm) As InOutlist
        main.入退室リストMenuItem.PerformClick()
        Ui.Pump()
        Return Global.ContactMailsys.My.MyProject.Forms.InOutlist
    End Function

    <Theory>
    <InlineData("2026/1", "　　　年月が正しく入力されていません。　")>
    <InlineData("2017/05", "　　　年が正しく入力されていません。　")>
    <InlineData("3018/05", "　　　年が正しく入力されていません。　")>
    <InlineData("2026/00", "　　　月が正しく入力されていません。　")>
    <InlineData("2026/13", "　　　月が正しく入力されていません。　")>
    Public Sub List_MonthChecks(month As String, message As String)
        App.SeedSchool(10)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As InOutlist = OpenList(Ui.ShowMain())
                                 ' The month box starts at the current year and month.
                                 Assert.Equal(Format(Date.Now, "yyyy/MM"), f.txtym.Text)
                                 ' "2026/1" is rejected as a malformed month, 2017 and 3018 as
                                 ' years out of range, 00 and 13 as months.
                                 f.txtym.Text = month
                                 f.BtnPreview.PerformClick()
                             End Sub)
        Assert.Equal({message}, u.Messages)
    End Sub

    <Fact>
    Public Sub List_PreviewBreaksPagesAfterFiveStudents_EmptyMonthSaysSo()
        App.SeedSchool(10)
        SeedRecords(6)
        Dim pages As New List(Of Boolean)
        Dim first As String = ""
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As InOutlist = OpenList(Ui.ShowMain())
                                 ' Records HasMorePages for every page the preview draws.
                                 AddHandler f.PrintDocument.PrintPage, Sub(s, e) pages.Add(e.HasMorePages)
                                 f.BtnPreview.PerformClick()
                                 first = String.Join(",", pages)
                                 pages.Clear()
                                 f.txtym.Text = Format(Date.Now.AddMonths(-1), "yyyy/MM")
                                 ' The previous month has no rows, so this preview gives the
                                 ' no-data box and no page with more pages.
                                 f.BtnPreview.PerformClick()
                             End Sub)
        ' The preview may draw its pages more than once; each drawing is two pages, the first
        ' with five students and a next page.
        Assert.Matches("^True,False(,True,False)*$", first)
        Assert.DoesNotContain(True, pages)
        ' Sorted ordinally so the check does not depend on the order in which the preview dialogs
        ' and the box were answered.
        Assert.Equal({"PrintPreviewDialog", "PrintPreviewDialog", "　　　対象のデータが有りません。　"}, u.Messages.OrderBy(Function(m) m, StringComparer.Ordinal))
    End Sub
    <Fact>
    Public Sub List_PrintsAfterPreviewThroughPrintDialogToPrinter()
        App.SeedSchool(10)
        SeedRecords(2)
        Dim pdf As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")
        Directory.CreateDirectory(pdf)
        ' Files already in the folder are left out, so only the file printed now is read.
        Dim before() As String = Directory.GetFiles(pdf)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As InOutlist = OpenList(Ui.ShowMain())
                                 f.BtnPreview.PerformClick()
                                 f.BtnPrint.PerformClick()
                             End Sub)
        ' Two dialogs, both given the default OK, lead to the print.
        Assert.Equal(2, u.Messages.Count)
        ' The printed list read back with poppler's pdftotext (which comes with CUPS): the rows hold the
        ' exit times 17:01 and 17:02 (the text comes out split after their first digit).
        Dim text As String = ""
        Dim until As Date = Date.Now.AddSeconds(30)
        ' Polls every 500 ms for up to 30 s, until the second student's exit time shows in the
        ' converted text.
        Do Until text.Contains("7:02") OrElse Date.Now > until
            Thread.Sleep(500)
            For Each f As String In Directory.GetFiles(pdf).Except(before)
                Dim p As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & f & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                text = p.StandardOutput.ReadToEnd
            Next
        Loop
        Assert.Contains("7:01", text)
        Assert.Contains("7:02", text)
    End Sub
End Class
