Imports ContactMailsys

''' <summary>生徒マスタ保守 (CardMaintenance) and 生徒マスタ一覧 (CardIDList) as the main window's menus open them.</summary>
<Collection("app")>
Public Class StudentMasterTests
    Private ReadOnly App As AppFixture

    Public Sub New(fixture As AppFixture)
        App = fixture
        App.Reset()
        ' The card-read test sets FELICA_READER for the whole process. Clearing it here makes
        ' every test start with no reader file, which that test's first read needs in order to
        ' report an unconnected reader.
        Environment.SetEnvironmentVariable("FELICA_READER", Nothing)
    End Sub

    ''' <summary>
    ''' Clicks the menu, pumps messages so the window gets shown, and returns the default
    ''' CardMaintenance instance that the menu opened.
    ''' </summary>
    Private Shared Function Open(main As MainForm) As CardMaintenance
        main.ICカード保守CToolStripMenuItem.PerformClick()
        Ui.Pump()
        Return Global.ContactMailsys.My.MyProject.Forms.CardMaintenance
    End Function

    ''' <summary>Types a student number and leaves the box, as a user does.</summary>
    Private Shared Sub TypeNumber(f As CardMaintenance, number As String)
        f.TextCardNo.Focus()
        f.TextCardNo.Text = number
        f.TextName.Focus()
    End Sub

    ''' <summary>
    ''' Looks a student up by card ID. A student with no card has its number as its card ID, as the
    ''' register test shows, and a lookup that finds nothing leaves mdb_CardID empty.
    ''' </summary>
    Private Shared Function Student(cardId As String) As SQLCardID
        Dim c As New SQLCardID
        c.CardID_Get(cardId)
        Return c
    End Function

    <Fact>
    Public Sub Register_AddsStudentAndLabelInNextSlot()
        App.SeedSchool(10)
        App.SeedStudent("0001", "山田", 10, 10)
        App.SeedStudent("0002", "佐藤", 10, 47)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim main As MainForm = Ui.ShowMain()
                                 Dim f As CardMaintenance = Open(main)
                                 Assert.False(f.BtnCardRead.Visible)
                                 TypeNumber(f, "0003")
                                 Assert.Equal("登録", f.LabelMode.Text)
                                 Assert.Equal("0003", f.TextCardID.Text)
                                 f.TextName.Text = "鈴木"
                                 f.TextMail1.Text = "suzuki@example.com"
                                 f.CheckInOutMailSend1.Checked = True
                                 f.BtnUpdate.PerformClick()
                                 Assert.Equal("", f.TextCardNo.Text)
                                 Dim label As Control = main.PanelInfo.Controls("0003")
                                 Assert.Equal("鈴木", label.Text)
                                 Assert.Equal(New Drawing.Point(10, 84), label.Location)
                             End Sub)
        Assert.Empty(u.Messages)
        ' Only the first entry/exit flag was ticked; the flags are stored as the strings "True"
        ' and "False".
        Dim c As SQLCardID = Student("0003")
        Assert.Equal("鈴木", c.mdb_Name)
        Assert.Equal("True", c.mdb_InOutMailSend1)
        Assert.Equal("False", c.mdb_NoticeMailSend1)
        Assert.Equal(84, c.mdb_LocationY)
    End Sub

    <Fact>
    Public Sub Modify_Delete_New_OnAnExistingNumber()
        App.SeedSchool(10)
        App.SeedStudent("0001", "山田", 10, 10)
        App.SeedStudent("0002", "佐藤", 10, 47)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim main As MainForm = Ui.ShowMain()
                                 Dim f As CardMaintenance = Open(main)
                                 TypeNumber(f, "0001")
                                 Assert.Equal("修正", f.LabelMode.Text)
                                 Assert.Equal("山田", f.TextName.Text)
                                 f.TextName.Text = "山田太郎"
                                 f.BtnUpdate.PerformClick()
                                 Assert.Equal("山田太郎", main.PanelInfo.Controls("0001").Text)
                                 TypeNumber(f, "0002")
                                 ' New clears the name and number and returns to 登録 mode, so the
                                 ' number must be typed again before the delete.
                                 f.BtnNew.PerformClick()
                                 Assert.Equal("登録", f.LabelMode.Text)
                                 Assert.Equal("", f.TextName.Text & f.TextCardNo.Text)
                                 TypeNumber(f, "0002")
                                 f.BtnDel.PerformClick()
                                 Assert.Null(main.PanelInfo.Controls("0002"))
                             End Sub, DialogResult.Yes)
        Assert.Equal({"　　指定の生徒マスタを削除します。　宜しいですか？　　"}, u.Messages)
        Assert.Equal("山田太郎", Student("0001").mdb_Name)
        Assert.Equal("", Student("0002").mdb_CardID)
    End Sub

    <Theory>
    <InlineData("", "鈴木", "", " 生徒№が入力されていません。　", "TextCardNo")>
    <InlineData("12a", "鈴木", "", " 生徒№に数値以外の値が入力されています。　", "TextCardNo")>
    <InlineData("0003", "", "", " 名前が入力さてれいません。　", "TextName")>
    <InlineData("0003", "鈴木", "suzuki@@example", " メールアドレス１は正しいですか？　", "TextMail1")>
    <InlineData("0005", "鈴木", "", " 重複エラー　入力のカード№は既に登録されています。　", "TextCardNo")>
    Public Sub Register_RefusesBadInput(number As String, name As String, mail As String, message As String, focus As String)
        App.SeedSchool(10)
        App.SeedStudent("0005", "佐藤", 10, 10)
        Dim c As SQLCardID = Student("0005")
        c.mdb_CardID = "ABCDEF0123456789"
        c.CardID_UpDate(1, "0005")
        Dim focused As String = ""
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As CardMaintenance = Open(Ui.ShowMain())
                                 TypeNumber(f, number)
                                 f.TextName.Text = name
                                 f.TextMail1.Text = mail
                                 f.BtnUpdate.PerformClick()
                                 focused = f.ActiveControl.Name
                             End Sub, DialogResult.No)
        Assert.Equal({message}, u.Messages)
        Assert.Equal(focus, focused)
        Assert.Equal("", Student("0003").mdb_CardID)
    End Sub

    <Fact>
    Public Sub CardRead_NewCardAndCardForNumberWithAnotherCard()
        Dim s As SQLSysTemMst = App.SeedSchool(10)
        s.mdb_CardReader = "True"
        s.SystemMst_UpDate()
        App.SeedStudent("0001", "山田", 10, 10)
        Dim reader As String = Path.GetTempFileName
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim main As MainForm = Ui.ShowMain()
                                 Dim f As CardMaintenance = Open(main)
                                 f.BtnCardRead.PerformClick()
                                 Environment.SetEnvironmentVariable("FELICA_READER", reader)
                                 f.BtnCardRead.PerformClick()
                                 ' The read takes the first line, 0102030405060708, as the new
                                 ' card for number 0002.
                                 File.WriteAllLines(reader, {"0102030405060708", "1111222233334444"})
                                 TypeNumber(f, "0002")
                                 f.BtnCardRead.PerformClick()
                                 Assert.Equal("0102030405060708", f.TextCardID.Text)
                                 f.TextName.Text = "佐藤"
                                 f.BtnUpdate.PerformClick()
                                 Assert.Equal("佐藤", main.PanelInfo.Controls("0102030405060708").Text)
                                 File.WriteAllLines(reader, {"0A0B0C0D0E0F0001"})
                                 ' Number 0001 still has card ID 0001. Reading a new card switches
                                 ' to 修正 with the old ID kept in TextCardIDsv, and the update
                                 ' moves the record and its label to the new ID, leaving nothing
                                 ' under 0001.
                                 TypeNumber(f, "0001")
                                 f.BtnCardRead.PerformClick()
                                 Assert.Equal("修正", f.LabelMode.Text)
                                 Assert.Equal("0001", f.TextCardIDsv.Text)
                                 f.BtnUpdate.PerformClick()
                                 Assert.Equal("山田", main.PanelInfo.Controls("0A0B0C0D0E0F0001").Text)
                             End Sub)
        Assert.Equal({"　カードリーダー未接続　カードリーダーの接続を確認して下さい。　", " カードがセットされていません。"}, u.Messages)
        Assert.Equal("0002", Student("0102030405060708").mdb_CardNo)
        Assert.Equal("0001", Student("0A0B0C0D0E0F0001").mdb_CardNo)
        Assert.Equal("", Student("0001").mdb_CardID)
    End Sub

    <Theory>
    <InlineData(587)>
    <InlineData(465)>
    Public Sub RegistrationMail_GoesToEveryTypedAddress(port As Integer)
        App.SeedSchool(10, port:=port)
        App.OtherInPort(port)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As CardMaintenance = Open(Ui.ShowMain())
                                 TypeNumber(f, "0003")
                                 f.TextName.Text = "鈴木"
                                 f.TextMail1.Text = "mother@example.com"
                                 f.TextMail3.Text = "father@example.com"
                                 f.BtnMail.PerformClick()
                             End Sub, DialogResult.Yes)
        Assert.Equal(" 登録完了メールを配信しました。　", u.Messages(1))
        Dim m As Received = App.Mails.Single
        Assert.Equal({"mother@example.com", "father@example.com"}, m.Rcpt)
        Assert.True(m.Tls)
        Assert.Equal("Registの件名", m.Subject)
        Assert.StartsWith("鈴木さんのお家の方へ" & vbCrLf & vbCrLf & "Registの本文", m.Body)
    End Sub

    <Fact>
    Public Sub List_ShowsStudentsAndOpensOneOnDoubleClick()
        App.SeedSchool(10)
        App.SeedStudent("0001", "山田", 10, 10, "15:00")
        App.SeedStudent("0002", "佐藤", 10, 47)
        Dim c As SQLCardID = Student("0002")
        c.mdb_Mail1 = "sato@example.com"
        c.mdb_NoticeMailSend1 = "True"
        c.CardID_UpDate(0, "0002")
        Ui.Run(Sub(ui)
                   Dim main As MainForm = Ui.ShowMain()
                   main.ICカード一覧LToolStripMenuItem.PerformClick()
                   Ui.Pump()
                   Dim list As CardIDList = Global.ContactMailsys.My.MyProject.Forms.CardIDList
                   Dim grid As DataGridView = list.DataGridView
                   Assert.Equal(2, grid.Rows.Count)
                   Assert.Equal("山田", grid.Item(2, 0).Value)
                   Assert.Equal("15:00", grid.Item(21, 0).Value)
                   Assert.Equal("True", grid.Item(4, 1).Value)
                   Assert.Equal("sato@example.com", grid.Item(5, 1).Value)
                   ' OnCellDoubleClick is protected, so reflection raises the double-click on row
                   ' 1, column 2. The list then disposes itself, and the maintenance form opens in
                   ' 修正 mode with 0002's data, its notice box ticked and its entry/exit box not.
                   GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                       .Invoke(grid, {New DataGridViewCellEventArgs(2, 1)})
                   Assert.True(list.IsDisposed)
                   Dim f As CardMaintenance = Global.ContactMailsys.My.MyProject.Forms.CardMaintenance
                   Assert.True(f.Visible)
                   Assert.Equal("修正", f.LabelMode.Text)
                   Assert.Equal("0002", f.TextCardNo.Text)
                   Assert.Equal("佐藤", f.TextName.Text)
                   Assert.True(f.CheckNoticeMailSend1.Checked)
                   Assert.False(f.CheckInOutMailSend1.Checked)
               End Sub)
    End Sub
End Class
