Imports ContactMailsys

''' <summary>Program start: the main window on the data folder, its error paths and the licence checks.</summary>
<Collection("app")>
Public Class StartTests
    Private ReadOnly App As AppFixture

    Public Sub New(fixture As AppFixture)
        App = fixture
        ' Runs before every test, so each test starts from what Reset leaves and not from the rows
        ' or files an earlier test changed.
        App.Reset()
    End Sub

    <Fact>
    Public Sub Start_ShowsSchoolTrialLabelsAndCounts()
        ' Student 0001 has entered, 0002 has entered and left, and 0003 has done neither: that
        ' gives two entries and one exit. The student still inside, 0001, has a gold label, and
        ' each label sits at its seeded position, e.g. 0002 at (125, 47). A school seeded with 10
        ' shows 20 days left, in full-width digits.
        App.SeedSchool(10)
        App.SeedStudent("0001", "山田", 10, 10, "15:00")
        App.SeedStudent("0002", "佐藤", 125, 47, "15:00", "17:30")
        App.SeedStudent("0003", "鈴木", 240, 84)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As MainForm = Ui.ShowMain()
                                 Assert.EndsWith("　★試用期間：残り２０日です。", f.Text)
                                 Assert.Equal("テスト塾", f.LabelPlnaName.Text)
                                 Assert.Equal({"0001", "0002", "0003"}, f.PanelInfo.Controls.Cast(Of Control).Select(Function(c) c.Name))
                                 Assert.Equal(New Drawing.Point(125, 47), f.PanelInfo.Controls("0002").Location)
                                 Assert.Equal("佐藤", f.PanelInfo.Controls("0002").Text)
                                 Assert.Equal(Drawing.Color.Gold, f.PanelInfo.Controls("0001").BackColor)
                                 Assert.Equal("2", f.LabelInCnt.Text)
                                 Assert.Equal("1", f.LabelOutCnt.Text)
                             End Sub)
        Assert.Empty(u.Messages)
    End Sub

    <Fact>
    Public Sub Start_NewDayClearsEntryAndExit()
        ' The stored last day is long past, so starting clears the seeded times: the entry count
        ' is 0 and the last day becomes today's yyyyMMdd.
        App.SeedSchool(10, "20000101")
        App.SeedStudent("0001", "山田", 10, 10, "15:00", "17:00")
        Ui.Run(Sub(ui)
                   Dim f As MainForm = Ui.ShowMain()
                   Assert.Equal("0", f.LabelInCnt.Text)
               End Sub)
        Dim s As New SQLSysTemMst
        s.SystemMst_Get()
        Assert.Equal(Format(Date.Now, "yyyyMMdd"), s.mdb_LastDay)
    End Sub

    <Fact>
    Public Sub Start_TrialEndedBlocksSystemStart()
        ' 31 ends the trial, whereas 10 leaves 20 days. Both the load and the press of Start
        ' report it, two messages in all, and the start button stays visible, the label stays 試用完
        ' and Timer3 stays off.
        App.SeedSchool(31)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As MainForm = Ui.ShowMain()
                                 Assert.Equal("試用完", f.LabelDriving.Text)
                                 Assert.DoesNotContain("試用期間：残り", f.Text)
                                 f.BtnStart.PerformClick()
                                 Ui.Pump()
                                 Assert.Equal("試用完", f.LabelDriving.Text)
                                 Assert.True(f.BtnStart.Visible)
                                 Assert.False(f.Timer3.Enabled)
                             End Sub)
        Assert.Equal(2, u.Messages.Count)
        Assert.All(u.Messages, Sub(m) Assert.Contains("試用期間が終了しました", m))
    End Sub

    <Fact>
    Public Sub Start_MissingIniShowsErrorAndCloses()
        ' Deleting the ini under the data folder makes the load fail. Show can end in
        ' ObjectDisposedException as the form closes itself during load; the catch lets the test
        ' see the form disposed after exactly one message.
        File.Delete(Path.Combine(AppFixture.Data, "ini", "ContactMailsys.ini"))
        Dim closed As Boolean = False
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As MainForm = Global.ContactMailsys.My.MyProject.Forms.MainForm
                                 Try
                                     f.Show()
                                 Catch ex As ObjectDisposedException
                                 End Try
                                 closed = f.IsDisposed
                             End Sub)
        Assert.Equal({"　初期設定ファイル読み込みエラー　"}, u.Messages)
        Assert.True(closed)
    End Sub

    <Fact>
    Public Sub Start_SecondStartFindsInOutrecordTable()
        ' Two runs on the same seeded data; the second start must raise no message at all.
        App.SeedSchool(10)
        Dim u As Ui = Ui.Run(Sub(ui) Ui.ShowMain())
        u = Ui.Run(Sub(ui) Ui.ShowMain())
        Assert.Empty(u.Messages)
    End Sub

    <Fact>
    Public Sub UserRegist_RefusesEmptyCodeAndUnconfirmedPayment()
        App.SeedSchool(10)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As MainForm = Ui.ShowMain()
                                 f.ユーザーToolStripMenuItem.PerformClick()
                                 Dim r As UserRegist = Global.ContactMailsys.My.MyProject.Forms.UserRegist
                                 Assert.True(r.Visible)
                                 r.TextUserCD.Text = ""
                                 r.BtnRegist.PerformClick()
                                 r.TextUserCD.Text = "U0001"
                                 r.BtnRegist.PerformClick()
                             End Sub)
        Assert.Equal(2, u.Messages.Count)
        Assert.Contains("ユーザーコードが入力されていません", u.Messages(0))
        Assert.Contains("購入手続きが確認出来ません", u.Messages(1))
        Dim s As New SQLSysTemMst
        s.SystemMst_Get()
        Assert.Equal("", s.mdb_UserCD)
        Assert.Equal("", s.mdb_RegistrationDate)
        Assert.Equal("", s.mdb_HDVolNo)
    End Sub

    <Fact>
    Public Sub UserRegist_ReleaseClearsRegistration()
        ' A user code and registration date remove the trial text from the title. Release is
        ' confirmed with Yes, so index 0 is that question and index 1 the release message; both
        ' stored fields end up empty.
        Dim s As SQLSysTemMst = App.SeedSchool(100)
        s.mdb_UserCD = "U0001"
        s.mdb_RegistrationDate = "20260101"
        s.SystemMst_UpDate()
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As MainForm = Ui.ShowMain()
                                 Assert.DoesNotContain("試用", f.Text)
                                 f.ユーザーToolStripMenuItem.PerformClick()
                                 Dim r As UserRegist = Global.ContactMailsys.My.MyProject.Forms.UserRegist
                                 Assert.Equal("U0001", r.TextUserCD.Text)
                                 r.BtnRelease.PerformClick()
                                 Assert.Equal("", r.TextUserCD.Text)
                             End Sub, DialogResult.Yes)
        Assert.Equal("　ユーザー登録を解除しました。　", u.Messages(1))
        s.SystemMst_Get()
        Assert.Equal("", s.mdb_UserCD & s.mdb_RegistrationDate)
    End Sub
End Class
