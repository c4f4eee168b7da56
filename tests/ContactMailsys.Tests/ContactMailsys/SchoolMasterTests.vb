Imports ContactMailsys

''' <summary>塾・教室マスタ保守 (SystemMaintenance) as the main window's menu opens it.</summary>
<Collection("app")>
Public Class SchoolMasterTests
    ''' <summary>
    ''' Shared by every class in the "app" collection; the constructor resets it, so each test
    ''' starts from the state Reset leaves rather than from what an earlier test stored.
    ''' </summary>
    Private ReadOnly App As AppFixture

    Public Sub New(fixture As AppFixture)
        App = fixture
        ' xUnit builds a new instance for every test, so this Reset runs before each one; the
        ' theory's closing check that nothing was saved depends on it.
        App.Reset()
    End Sub

    ''' <summary>
    ''' Clicks the menu item, pumps pending messages so the window gets shown, and returns the
    ''' project's default SystemMaintenance instance, which is the window the menu opened.
    ''' </summary>
    Private Shared Function Open(main As MainForm) As SystemMaintenance
        main.塾教室マスタToolStripMenuItem.PerformClick()
        Ui.Pump()
        Return Global.ContactMailsys.My.MyProject.Forms.SystemMaintenance
    End Function

    ''' <summary>
    ''' Gives every checked field a valid value, so in the theory below the single field it
    ''' overwrites is the only reason for a refusal. CheckEditOK is ticked because the two timer
    ''' boxes stay disabled until it is.
    ''' </summary>
    Private Shared Sub Fill(f As SystemMaintenance)
        f.TextPlnaName.Text = "さくら塾"
        f.TextMailInSubject.Text = "入室しました"
        f.TextMailInBody.Text = "本日の入室です。"
        f.TextMailInAddress.Text = MailFixture.User
        f.TextMailInHost.Text = "localhost"
        f.TextMailInPort.Text = "587"
        f.TextMailInUser.Text = MailFixture.User
        f.TextMailInPassword.Text = MailFixture.Pass
        f.TextMailOutSubject.Text = "退室しました"
        f.CheckEditOK.Checked = True
        f.TextTimer2.Text = "2"
        f.TextTimer3.Text = "6"
    End Sub

    <Fact>
    Public Sub Register_ThenModify_AppliesToMainWindow()
        ' The three answers go, in order, to the three dialogs this run raises; the count is
        ' checked after Run returns.
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim main As MainForm = Ui.ShowMain()
                                 Dim f As SystemMaintenance = Open(main)
                                 ' An empty master opens in 登録 mode; after the first save the same
                                 ' menu opens it in 修正 mode, filled with the stored values.
                                 Assert.Equal("登録", f.LabelMode.Text)
                                 Fill(f)
                                 f.PanelColor.BackColor = Drawing.Color.FromArgb(255, 200, 100)
                                 ' OnDoubleClick is protected, so reflection is the way to raise
                                 ' the colour panel's DoubleClick event with the colour already
                                 ' set on it; the main window then shows that colour.
                                 GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                                     .Invoke(f.PanelColor, {EventArgs.Empty})
                                 f.BtnUpdate.PerformClick()
                                 ' A successful update in register mode disposes the form and at
                                 ' once updates the main window's name label and background.
                                 Assert.True(f.IsDisposed)
                                 Assert.Equal("さくら塾", main.LabelPlnaName.Text)
                                 Assert.Equal(Drawing.Color.FromArgb(255, 200, 100).ToArgb, main.BackColor.ToArgb)
                                 f = Open(main)
                                 Assert.Equal("修正", f.LabelMode.Text)
                                 Assert.Equal("localhost", f.TextMailInHost.Text)
                                 Assert.Equal("6", f.TextTimer3.Text)
                                 f.TextPlnaName.Text = "さくら塾 本校"
                                 ' The exit subject is not a required field: blanking it still
                                 ' lets the update through.
                                 f.TextMailOutSubject.Text = ""
                                 f.TextMailOutBody.Text = "本日の退室です。"
                                 f.BtnUpdate.PerformClick()
                                 Assert.Equal("さくら塾 本校", main.LabelPlnaName.Text)
                             End Sub, DialogResult.OK, DialogResult.Yes, DialogResult.Yes)
        Assert.Equal(3, u.Messages.Count)
        ' A fresh SQLSysTemMst read shows the values reached storage. The colour is kept as the
        ' string of its Win32 value, with red in the low byte: (255,200,100) gives
        ' 100*65536+200*256+255 = 6605055. The registration port holds the entry port typed as
        ' 587.
        Dim s As New SQLSysTemMst
        s.SystemMst_Get()
        Assert.Equal("さくら塾 本校", s.mdb_PlnaName)
        Assert.Equal(Format(Date.Now, "yyyyMMdd"), s.mdb_SettingDate)
        Assert.Equal(CStr(Drawing.ColorTranslator.ToWin32(Drawing.Color.FromArgb(255, 200, 100))), s.mdb_Color)
        Assert.Equal(587, s.mdb_MailRegistPort)
        Assert.Equal("本日の退室です。", s.mdb_MailOutBody)
    End Sub

    ''' <summary>
    ''' Each row spoils one field of an otherwise valid form. The form must show exactly that
    ''' message, with its leading half-width and trailing full-width space, stay open, and put focus
    ''' on that field.
    ''' </summary>
    <Theory>
    <InlineData("TextPlnaName", "", " 塾教室名が入力されていません。　")>
    <InlineData("TextMailInSubject", "", " 入室件名が入力されていません。　")>
    <InlineData("TextMailInAddress", "", " 入室メールアドレスが入力されていません。　")>
    <InlineData("TextMailInAddress", "school at localhost", " 入室メールアドレスの形式が違います。　")>
    <InlineData("TextMailInHost", "", " 入室送信サーバーが入力されていません。　")>
    <InlineData("TextMailInPort", "", " 入室送信ポートが入力されてません。　")>
    <InlineData("TextMailInPort", "smtp", " 入室送信ポートに数値以外の値が入力されています。　")>
    <InlineData("TextMailInUser", "", " 入室ユーザーが入力されていません。　")>
    <InlineData("TextMailInPassword", "", " 入室パスワードが入力されていません。　")>
    <InlineData("TextTimer2", "", " カード読み込み間隔が入力されていません。　")>
    <InlineData("TextTimer2", "a", " カード読み込み間隔に数値以外の値が入力されています。　")>
    <InlineData("TextTimer3", "", " 同一カード許可間隔が入力されていません。　")>
    <InlineData("TextTimer3", "b", " 同一カード許可間隔に数値以外の値が入力されています。　")>
    Public Sub Register_ChecksEachFieldAndFocusesIt(field As String, value As String, message As String)
        Dim focused As String = ""
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As SystemMaintenance = Open(Ui.ShowMain())
                                 Fill(f)
                                 ' Find searches nested containers too, since the boxes need not
                                 ' be direct children of the form; the first match is the named
                                 ' box.
                                 f.Controls.Find(field, True)(0).Text = value
                                 f.BtnUpdate.PerformClick()
                                 ' Read while the form is still open, because a refused update
                                 ' leaves it undisposed.
                                 focused = f.ActiveControl.Name
                                 Assert.False(f.IsDisposed)
                             End Sub)
        Assert.Equal({message}, u.Messages)
        Assert.Equal(field, focused)
        ' Concatenating with "" turns a Nothing name into an empty string, so the check holds
        ' whether the field is unset or empty.
        Assert.Equal("", New SQLSysTemMst().mdb_PlnaName & "")
    End Sub

    <Fact>
    Public Sub EditPermission_EnablesTimerBoxes()
        ' The timer boxes start disabled and follow the edit-permission check both ways; And and
        ' Or evaluate both boxes, so each one must change.
        Ui.Run(Sub(ui)
                   Dim f As SystemMaintenance = Open(Ui.ShowMain())
                   Assert.False(f.TextTimer2.Enabled)
                   f.CheckEditOK.Checked = True
                   Assert.True(f.TextTimer2.Enabled And f.TextTimer3.Enabled)
                   f.CheckEditOK.Checked = False
                   Assert.False(f.TextTimer2.Enabled Or f.TextTimer3.Enabled)
               End Sub)
    End Sub

    ''' <summary>Brings the button's tab to the front and clicks the button.</summary>
    Private Shared Sub Press(f As SystemMaintenance, button As String)
        ' PerformClick does nothing on a button whose tab page is not selected, because a hidden
        ' button cannot be selected. The loop therefore climbs to the enclosing TabPage and
        ' selects it first; a button with no TabPage above it ends the climb in Nothing and
        ' throws.
        Dim b As Control = f.Controls.Find(button, True)(0)
        Dim page As Control = b.Parent
        Do Until TypeOf page Is TabPage
            page = page.Parent
        Loop
        CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage)
        CType(b, Button).PerformClick()
    End Sub

    <Theory>
    <InlineData("BtnTstInMail", "In", "入室　○○○○さん")>
    <InlineData("BtnTstOutMail", "Out", "退室　○○○○さん")>
    <InlineData("BtnTstCorrectionMail", "Correction", "訂正　○○○○さん")>
    <InlineData("BtnTstContactMail", "Contact", "連絡　○○○○さん")>
    <InlineData("BtnTstRegistMail", "Regist", "登録完了　○○○○さん")>
    Public Sub TestMail_GoesToTypedAddress(button As String, kind As String, nameLine As String)
        ' SeedSchool supplies subjects and bodies of the form kind & "の件名" and kind & "の本文", which
        ' the assertions below expect.
        App.SeedSchool(10)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As SystemMaintenance = Open(Ui.ShowMain())
                                 Press(f, button)
                             End Sub, "parent@example.com")
        ' Index 0 is the address prompt answered with the string, and index 1 is the result
        ' message.
        Assert.Equal(" テストメールを配信しました。　", u.Messages(1))
        Dim m As Received = App.Mails.Single
        Assert.Equal({"parent@example.com"}, m.Rcpt)
        Assert.True(m.Tls)
        Assert.Equal(kind & "の件名", m.Subject)
        Assert.Equal(nameLine & vbCrLf & kind & "の本文", m.Body)
    End Sub

    <Fact>
    Public Sub TestMail_WithoutNameLine_RefusesEmptyAndMalformedAddress_ReportsFailedSend()
        ' Name lines are switched off and only the exit password is wrong. The entries run in
        ' order: 0 prompt answered "", 1 empty-address message; 2 prompt "parent.example.com", 3
        ' format message; 4 prompt with a good address, 5 success; 6 the exit button's prompt, 7
        ' the send failure. Only the entry mail arrives, with a bare body.
        Dim s As SQLSysTemMst = App.SeedSchool(10)
        s.mdb_MailAddName = "False"
        s.mdb_MailOutPassword = "wrong"
        s.SystemMst_UpDate()
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As SystemMaintenance = Open(Ui.ShowMain())
                                 f.BtnTstInMail.PerformClick()
                                 f.BtnTstInMail.PerformClick()
                                 f.BtnTstInMail.PerformClick()
                                 Press(f, "BtnTstOutMail")
                             End Sub, "", DialogResult.OK, "parent.example.com", DialogResult.OK, "parent@example.com", DialogResult.OK, "parent@example.com")
        Assert.Equal(" キャンセル又は、送信先のメールアドレスが入力されていません。　", u.Messages(1))
        Assert.Equal(" テスト送信先のメールアドレスの形式が違います。　", u.Messages(3))
        Assert.StartsWith(" テストメールの配信に失敗しました。　", u.Messages(7))
        Assert.Equal("Inの本文", App.Mails.Single.Body)
    End Sub
End Class
