Imports ContactMailsys

''' <summary>運転開始 / 運転停止 / 終了 against the vendor's FTP server stand-in and the FeliCa reader stand-in.</summary>
<Collection("app")>
Public Class SystemStartTests
    ''' <summary>
    ''' Shared by every test class in the "app" collection, so state one test leaves behind is seen
    ''' by the next unless the constructor below clears it.
    ''' </summary>
    Private ReadOnly App As AppFixture

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this constructor resets shared state before
    ''' every test rather than once per class.
    ''' </summary>
    Public Sub New(fixture As AppFixture)
        App = fixture
        App.Reset()
        ' Each test starts with no reader path set; only the card-reader test sets one, part way
        ' through its run.
        Environment.SetEnvironmentVariable("FELICA_READER", Nothing)
        ' Only files are removed here, so a test that adds a folder under newap must delete it
        ' itself, as the update-check test does in its Finally.
        For Each f As String In Directory.GetFiles(Path.Combine(App.Vendor, "newap"))
            File.Delete(f)
        Next
    End Sub

    ''' <summary>Seeds the school, shows the main window and clicks 運転開始, answering Yes.</summary>
    Private Shared Function Start(ui As Ui) As MainForm
        ' Pumping after the click lets the start sequence and its dialogs finish before the caller
        ' checks labels and timers.
        Dim f As MainForm = Ui.ShowMain()
        f.BtnStart.PerformClick()
        Ui.Pump()
        Return f
    End Function

    <Fact>
    Public Sub Start_RunsAndUploadsRunReport()
        ' The returned master row supplies mdb_PlnaName, which names the run report checked at the
        ' end.
        Dim s As SQLSysTemMst = App.SeedSchool(10)
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As MainForm = Start(ui)
                                 Assert.Equal("ＯＫ", f.LabelInternetOK.Text)
                                 Assert.Equal("無し", f.LabelRederOK.Text)
                                 Assert.Equal("運転中", f.LabelDriving.Text)
                                 Assert.False(f.LabelReaderIff.Visible)
                                 Assert.False(f.BtnStart.Visible)
                                 Assert.True(f.Timer3.Enabled)
                                 Assert.False(f.Timer2.Enabled)
                                 f.運転停止ToolStripMenuItem.PerformClick()
                                 Ui.Pump()
                                 Assert.Equal("システム停止中", f.LabelReaderIff.Text)
                                 Assert.True(f.LabelReaderIff.Visible)
                                 Assert.True(f.BtnStart.Visible)
                                 Assert.False(f.LabelDriving.Visible)
                                 ' The form is disposed by the time PerformClick returns; the two
                                 ' recorded messages line up with the two Yes answers passed to
                                 ' Ui.Run.
                                 f.終了XToolStripMenuItem1.PerformClick()
                                 Assert.True(f.IsDisposed)
                             End Sub, DialogResult.Yes, DialogResult.Yes)
        Assert.Equal(2, u.Messages.Count)
        ' A running start leaves a report named after the school, for example "<PlnaName>Run.txt",
        ' in the vendor's runningiff folder.
        Assert.True(File.Exists(Path.Combine(App.Vendor, "runningiff", s.mdb_PlnaName & "Run.txt")))
    End Sub

    <Fact>
    Public Sub Start_CardReaderThroughFelicaStandIn()
        Dim s As SQLSysTemMst = App.SeedSchool(10)
        ' The flag is stored as the text "True" and saved before the main window is shown, so the
        ' start sequence reads it.
        s.mdb_CardReader = "True"
        s.SystemMst_UpDate()
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As MainForm = Start(ui)
                                 Assert.Equal("ＮＧ", f.LabelRederOK.Text)
                                 Assert.True(f.BtnStart.Visible)
                                 ' GetTempFileName creates the file, so the reader path now names
                                 ' an existing file; the second click then reports ＯＫ and runs
                                 ' Timer2 every 1000 ms.
                                 Environment.SetEnvironmentVariable("FELICA_READER", Path.GetTempFileName)
                                 f.BtnStart.PerformClick()
                                 Ui.Pump()
                                 Assert.Equal("ＯＫ", f.LabelRederOK.Text)
                                 Assert.Equal("運転中", f.LabelDriving.Text)
                                 Assert.True(f.Timer2.Enabled)
                                 Assert.Equal(1000, f.Timer2.Interval)
                             End Sub, DialogResult.Yes, DialogResult.OK, DialogResult.Yes)
        Assert.Contains("カードリーダーに接続できません", u.Messages(1))
    End Sub

    <Fact>
    Public Sub Start_RefusedWhenVendorServerIsDown()
        App.SeedSchool(10)
        ' The Finally restarts the server so the other tests in the collection still find it
        ' running.
        App.StopFtp()
        Try
            Dim u As Ui = Ui.Run(Sub(ui)
                                     Dim f As MainForm = Start(ui)
                                     Assert.Equal("ＮＧ", f.LabelInternetOK.Text)
                                     Assert.False(f.LabelDriving.Visible)
                                     Assert.True(f.BtnStart.Visible)
                                 End Sub, DialogResult.Yes)
            ' Messages(0) is the start confirmation, so the connection error is the second
            ' message.
            Assert.Contains("インターネットに接続出来ません", u.Messages(1))
        Finally
            App.StartFtp()
        End Try
    End Sub

    <Fact>
    Public Sub Start_UpdateCheckComparesTimes_SkipsWhatHasNone()
        App.SeedSchool(10)
        Dim server As String = Path.Combine(App.Vendor, "newap", "update-check.txt")
        Dim local As String = Path.Combine(Path.GetDirectoryName(GetType(MainForm).Assembly.Location), "update-check.txt")
        File.WriteAllText(server, "")
        File.WriteAllText(local, "")
        ' The same day, the server's copy at 9 o'clock and this one at 10: as text, "9:00" sorts after "10:00".
        File.SetLastWriteTime(server, Date.Today.AddHours(9))
        File.SetLastWriteTime(local, Date.Today.AddHours(10))
        ' A folder is listed too, but has no modification time to ask for.
        Dim folder As String = Path.Combine(App.Vendor, "newap", "archive")
        Directory.CreateDirectory(folder)
        Try
            ' Checking the label inside Run matters because the form does not outlive the
            ' callback.
            Dim u As Ui = Ui.Run(Sub(ui) Assert.Equal("運転中", Start(ui).LabelDriving.Text), DialogResult.Yes)
            ' Only the start confirmation appears, so neither the older server file nor the folder
            ' brought up an update dialog.
            Assert.Single(u.Messages)
        Finally
            Directory.Delete(folder)
            ' The local copy sits next to the application assembly, outside newap, so the
            ' constructor's cleanup would never remove it.
            File.Delete(local)
        End Try
    End Sub

    <Fact>
    Public Sub Start_NewerVersionOnServerStartsApplicationCopy()
        App.SeedSchool(10)
        Dim newer As String = Path.Combine(App.Vendor, "newap", "ContactMailsys.exe")
        File.WriteAllText(newer, "new")
        ' A write time a year ahead makes the server copy newer than the running program on any
        ' run date.
        File.SetLastWriteTime(newer, Date.Now.AddYears(1))
        Dim closed As Boolean = False
        Dim u As Ui = Ui.Run(Sub(ui)
                                 Dim f As MainForm = Start(ui)
                                 ' Captured inside the callback, because the update path closes
                                 ' the main window before Run returns.
                                 closed = f.IsDisposed
                             End Sub, DialogResult.Yes, DialogResult.OK)
        ' The second message, answered OK, is the update dialog, and nothing follows it.
        Assert.Equal("UpDateDialog", u.Messages(1))
        Assert.Equal(2, u.Messages.Count)
        Assert.True(closed)
    End Sub
End Class
