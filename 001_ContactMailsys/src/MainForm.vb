Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports System.Media
Imports System.IO
Imports System.Net
Imports System.Text

''' <summary>
''' Main window of an entrance/exit mail system. A FeliCa reader polled by Timer2, or a right-click
''' on a name label, toggles a card between entered and left. Each toggle writes a history row and
''' updates the card row, and can mail up to six addresses. Name labels sit in PanelInfo and are
''' named by card ID. The visibility and text of LabelReaderIff act as the run state that most
''' handlers check.
''' </summary>
Public Class MainForm
    ''' <summary>
    ''' Reader wrapper shared by polling, start-up, stop and exit; Pasori_Connect in SystemStart
    ''' opens the reader and Pasori_Free in Timer2Off and the exit menu releases it.
    ''' </summary>
    Dim felicalib As New modFelicaLib.CFelicaLib
    Dim iniRead As New InitialProcedure
    ''' <summary>
    ''' Card-table accessor; CardID_Get loads one row into its mdb_ fields, which later calls like
    ''' CardID_UpDate, InOutrecord_Put and SendMail read, so a Get must come before any of them.
    ''' </summary>
    Dim CradIDAccess As New SQLCardID
    Dim SystemMstAccess As New SQLSysTemMst
    Dim SQLinoutrecordAccess As New SQLinoutrecord
    ''' <summary>
    ''' wPath ends up as the full database file path, which is the copy source in mDBBackUp; wPathBK
    ''' is the backup folder, and the backup name is appended to it with no separator, so the ini
    ''' value must carry its own trailing separator.
    ''' </summary>
    Public wDBName As String
    Public wPath As String
    Public wPathBK As String
    ''' <summary>
    ''' Next free grid slot (column, row) after the last label placed by Label_NewEdit or
    ''' NameLabelSort; Public, so other forms can read it to place a new label.
    ''' </summary>
    Public wLabel_ix As Integer
    Public wLabel_iy As Integer
    ''' <summary>
    ''' Card ID most recently accepted. A repeat scan of the same card is ignored until Timer3_Tick,
    ''' SystemStop or a different card clears or replaces it.
    ''' </summary>
    Private svCardID As String
    ''' <summary>
    ''' Mouse position inside the label at left-button press; MouseMove and MouseUp move the label
    ''' by the offset from this point.
    ''' </summary>
    Private startX As Integer
    Private startY As Integer
    ''' <summary>
    ''' Parallel lists filled by the align menu handler: key_no holds a position sort key and
    ''' value_name holds the matching label name at the same index.
    ''' </summary>
    Dim key_no As New ArrayList         '----IDｷｰ
    Dim value_text As New ArrayList     '----テキストデータ
    Dim value_name As New ArrayList     '----ラベル名称
    ''' <summary>
    ''' Name (card ID) of the label last right-clicked; the manual mail menu on ContextMenuStrip2
    ''' acts on this card.
    ''' </summary>
    Private wLabelMouseDownName As String
    ''' <summary>
    ''' Suffix of the run-log file; the full name is user name plus this suffix, both locally and on
    ''' the FTP server.
    ''' </summary>
    Dim wRunTextName As String = "Run.txt"

    Private Sub mDBBackUp()
        Dim BakDBName As String
        Dim wNow As DateTime
        Dim wWeek As Integer
        Dim FileInfo As FileInfo
        Dim FileSec As System.Security.AccessControl.FileSecurity
        Dim FileRule As System.Security.AccessControl.FileSystemAccessRule
        ' The ACL grant and folder creation run only when the backup folder is absent, so on later
        ' launches only the copy step runs.
        If System.IO.Directory.Exists(wPathBK) = True Then
        Else
            ' Adds a FullControl allow rule for the local Users group to the database file itself.
            ' Any failure is shown but does not stop the folder creation or the copy.
            FileInfo = New FileInfo(wPath)
            Try
                FileSec = FileInfo.GetAccessControl()
                FileRule = New System.Security.AccessControl.FileSystemAccessRule( _
                    "Users", _
                    System.Security.AccessControl.FileSystemRights.FullControl, _
                    System.Security.AccessControl.AccessControlType.Allow)
                FileSec.AddAccessRule(FileRule)
                FileInfo.SetAccessControl(FileSec)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            System.IO.Directory.CreateDirectory(wPathBK)
        End If
        wNow = Now
        ' Weekday with vbSunday gives 1 for Sunday through 7 for Saturday, so seven rotating
        ' backup files exist and each is overwritten a week later; e.g. on Wednesday the copy goes
        ' to "4_" + DB name + "_".
        wWeek = Weekday(wNow, vbSunday)
        BakDBName = wPathBK & wWeek & "_" & wDBName & "_"
        ' The overwrite flag is True, so today's slot always replaces last week's copy; a missing
        ' source file throws out of this method.
        System.IO.File.Copy(wPath, BakDBName, True)
    End Sub
    Private Sub mTabelChek()
        Dim BakDBName As String
        Dim wNow As DateTime
        Dim wWeek As Integer
        Dim FileInfo As FileInfo
        Dim FileSec As System.Security.AccessControl.FileSecurity
        Dim FileRule As System.Security.AccessControl.FileSystemAccessRule
        If System.IO.Directory.Exists(wPathBK) = True Then
        Else
            FileInfo = New FileInfo(wPath)
            Try
                FileSec = FileInfo.GetAccessControl()
                FileRule = New System.Security.AccessControl.FileSystemAccessRule( _
                    "Users", _
                    System.Security.AccessControl.FileSystemRights.FullControl, _
                    System.Security.AccessControl.AccessControlType.Allow)
                FileSec.AddAccessRule(FileRule)
                FileInfo.SetAccessControl(FileSec)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            System.IO.Directory.CreateDirectory(wPathBK)
        End If
        wNow = Now
        wWeek = Weekday(wNow, vbSunday)
        BakDBName = wPathBK & wWeek & "_" & wDBName & "_"
        System.IO.File.Copy(wPath, BakDBName, True)
    End Sub
    Private Sub InOutRoomCnt()
        Dim wInRoomCnt As Integer = 0
        Dim wOutRoomCnt As Integer = 0
        ' Both counters come from the card table, not the history table, and are shown as text;
        ' Felica_Read and the manual mail handler later add to them via Val of the label text.
        wInRoomCnt = CradIDAccess.CardNO_CntGet("InRoom")
        wOutRoomCnt = CradIDAccess.CardNO_CntGet("OutRoom")
        LabelInCnt.Text = wInRoomCnt
        LabelOutCnt.Text = wOutRoomCnt
    End Sub
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim msAsm As System.Reflection.Assembly
        Dim CreateYMD As String
        Dim ExeAddPath As String
        Dim wDataPath As String
        Dim ver As System.Version
        Dim LoadInterface As String
        Dim wProcessing As Boolean

        '---二重起動の場合
        wProcessing = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1
        ' Exits when another process with the same name is running. GetProcessesByName includes
        ' this process, so a count above one means a second copy.
        If wProcessing = True Then
            MessageBox.Show("　　既に起動しています。　タスクバーに隠れていることが予測出来ます。　　")
            Me.Close()
            Exit Sub
        End If
        '----
        LabelInOutRoom.Text = ""
        ' Blanks the status labels so nothing stale shows before a card is read.
        LabelName.Text = ""
        LabelInCnt.Text = ""
        LabelOutCnt.Text = ""
        ExeAddPath = My.Application.Info.DirectoryPath
        '----クリックワンス初期起動ファイルが存在する場合、削除（クリックワンスバグ）
        If System.IO.File.Exists(ExeAddPath & "\" & "ContactMailsys.application") = True Then
            ' Removes these two files from the exe folder on each launch when they are present;
            ' the adjacent Japanese comment gives the reason.
            System.IO.File.Delete(ExeAddPath & "\" & "ContactMailsys.application")
        End If
        If System.IO.File.Exists(ExeAddPath & "\" & "ContactMailsys.exe.manifest") = True Then
            System.IO.File.Delete(ExeAddPath & "\" & "ContactMailsys.exe.manifest")
        End If
        '----1. DLL存在チェック
        If isDLLExists() = False Then
            ' When required libraries are missing, the message appears and the application is
            ' asked to exit.
            MessageBox.Show("　システム運用環境が整っていません。　", "あんしんメール入退室配信ソフト")
            Application.Exit()
        End If
        '----
        Label1.Text = Format(DateTime.Now, "HH:mm:ss")
        ' Timer1 drives only the clock label, once per second.
        Timer1.Interval = 1000
        Timer1.Start()
        wDataPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\Dormevel\ContactMailsys"
        Kyotu.cstOleDB = "Data Source=" & System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\Dormevel\ContactMailsys\DB\ContactMailsysDB.sdf;Password=DB_PASSWORD;Persist Security Info=True;"
        '---DBファイル格納パス名取得
        wPath = iniRead.IniFileRead("system", "mdbFolder", "", wDataPath)
        ' An empty ini value means the setting is missing; JoinEnd closes the form, so start-up
        ' goes no further. The same rule applies to the backup folder and database name below.
        If wPath = "" Then
            MessageBox.Show("　初期設定ファイル読み込みエラー　", "あんしんメール入退室配信ソフト")
            GoTo JoinEnd
        End If
        ' Pieces join by plain concatenation, data folder + "\" + mdbFolder + mdb. The mdbFolder
        ' value must end with a separator for the file path to resolve.
        wPath = wDataPath & "\" & wPath
        '----DBファイルバックアップ先パス名取得
        wPathBK = iniRead.IniFileRead("system", "mdbBKFolder", "", wDataPath)
        If wPathBK = "" Then
            MessageBox.Show("　バックアック先取得エラー　", "あんしんメール入退室配信ソフト")
            GoTo JoinEnd
        End If
        wPathBK = wDataPath & "\" & wPathBK
        '----DB名
        wDBName = iniRead.IniFileRead("system", "mdb", "", wDataPath)
        If wDBName = "" Then
            MessageBox.Show("　データベース名取得エラー　", "あんしんメール入退室配信ソフト")
            GoTo JoinEnd
        End If
        wPath = wPath & wDBName
        '----バックアップ
        mDBBackUp()
        ' Backup runs first, so the copy reflects the database before this launch's table check
        ' and daily reset touch it.
        SQLinoutrecordAccess.TabelChek_Get()
        '----バージョンNo取得
        msAsm = System.Reflection.Assembly.GetExecutingAssembly()
        ver = msAsm.GetName().Version
        '----
        ExeAddPath = System.Reflection.Assembly.GetExecutingAssembly().Location
        ' The exe's last-write time, as yyMMddHHmm, is appended right after the version in the
        ' title, with no separator.
        CreateYMD = Format(System.IO.File.GetLastWriteTime(ExeAddPath), "yyMMddHHmm")
        ' Centres the status label and start button horizontally and pins the plan-name label 40
        ' px from the right edge, using integer-converted halves of the widths.
        LabelReaderIff.Left = Me.Width / 2 - LabelReaderIff.Width / 2
        BtnStart.Text = "あんしんメール配信システム開始"
        BtnStart.Left = Me.Width / 2 - BtnStart.Width / 2
        LabelPlnaName.Left = Me.Width - (LabelPlnaName.Width + 40)
        PanelInfo.Width = Me.Width - 60
        ' SystemMst_Get loads the settings row into SystemMstAccess. False sends control to
        ' JoinEnd and closes the form.
        If SystemMstAccess.SystemMst_Get = True Then
            Me.Text = "あんしんメール入退室配信ソフト　" & "Ver." & ver.ToString & CreateYMD
            Kyotu.svMainText = Me.Text
            LabelPlnaName.Text = SystemMstAccess.mdb_PlnaName
            ' With no plan name, Load returns here, so the colour, counters and name labels below
            ' are skipped until the master is set up.
            If SystemMstAccess.mdb_PlnaName <> "" Then
            Else
                Exit Sub
            End If
            If SystemMstAccess.mdb_HDVolNo <> "" Then
                ' A stored volume serial that differs from this machine's serial closes the form;
                ' an empty stored value skips the check.
                If SystemMstAccess.mdb_HDVolNo <> Kyotu.VolumeSerialNumber Then
                    MessageBox.Show("　申し訳ございません。　ＰＣの環境が変更されたようです。　" & vbCrLf & vbCrLf & _
                                    "　　①お使い頂いていたＰＣでユーザー解除して下さい。" & vbCrLf & _
                                    "　　②旧ＰＣから新ＰＣへデーターをコピーして下さい。" & vbCrLf & _
                                    "　　③新ＰＣで、ユーザー登録して下さい。" & vbCrLf & vbCrLf & _
                                    "　ご不明な場合は、お問合せ頂きます様、お願い致します。", "あんしんメール入退室配信ソフト")
                    Me.Close()
                End If
            End If
            '----システム保守登録チェック
            If SystemMstAccess.mdb_RegistrationDate = "" Or SystemMstAccess.mdb_UserCD = "" Then
                ' Runs only when the registration date or user code is missing. No setting date
                ' means first use and opens the master form; otherwise the 30-day trial is
                ' checked.
                If SystemMstAccess.mdb_SettingDate = "" Then
                    MessageBox.Show("　この度は、ご利用頂き誠にありがとうございます。" & vbCrLf & vbCrLf & _
                                    "　初めに、塾・教室マスタ保守から必要な項目の設定をお願い致します。", "あんしんメール入退室配信ソフト")
                    SystemMaintenance.Show()
                Else
                    ' Plain string comparison of fixed-width yyyyMMdd values; digit strings of
                    ' equal length sort the same as the dates, so this is true once the setting
                    ' date is more than 30 days back.
                    If SystemMstAccess.mdb_SettingDate < Format(DateAdd("d", -30, Date.Now), "yyyyMMdd") Then
                        MessageBox.Show("　申し訳ございません。　試用期間が終了しました。　" & vbCrLf & vbCrLf & _
                                        "　引き続きご使用頂くには、購入手続きとユーザー登録をお願い致します", "あんしんメール入退室配信ソフト")
                        LabelDriving.Text = "試用完"
                        LabelDriving.Visible = True
                    Else
                        ' Remaining days equal 30 minus the numeric gap between the two yyyyMMdd
                        ' numbers; e.g. a gap of 12 leaves 18, shown in full-width digits in the
                        ' title.
                        LoadInterface = 30 - (Val(Format(DateTime.Now, "yyyyMMdd")) - Val(SystemMstAccess.mdb_SettingDate))
                        Me.Text = Me.Text & "　★試用期間：残り" & StrConv(LoadInterface, VbStrConv.Wide, 1041) & "日です。"
                    End If
                End If
            End If
            ' mdb_LastDay holds the last launch day. On the first launch of a new day it is saved
            ' and CardID_Init runs, so this happens at most once per calendar day; a failure of
            ' either closes the form.
            If SystemMstAccess.mdb_LastDay <> Format(DateTime.Now, "yyyyMMdd") Then
                SystemMstAccess.mdb_LastDay = Format(DateTime.Now, "yyyyMMdd")
                If SystemMstAccess.SystemMst_UpDate() = False Then
                    Me.Close()
                Else
                    If CradIDAccess.CardID_Init() = False Then
                        Me.Close()
                    End If
                End If
            End If
        Else
            GoTo JoinEnd
        End If
        ' mdb_Color holds a Win32 colour value; when it is set, the form and every status label
        ' share it, so LabelNameColor's reset to Me.BackColor matches the panel.
        If SystemMstAccess.mdb_Color.Length <> 0 Then
            Me.BackColor = System.Drawing.ColorTranslator.FromWin32(SystemMstAccess.mdb_Color)
            LabelPlnaName.BackColor = Me.BackColor
            PanelInfo.BackColor = Me.BackColor
            LabelInOutRoom.BackColor = Me.BackColor
            LabelName.BackColor = Me.BackColor
            LabelReder.BackColor = Me.BackColor
            LabelInternet.BackColor = Me.BackColor
            LabelRederOK.BackColor = Me.BackColor
            LabelInternetOK.BackColor = Me.BackColor
        End If
        '---入退室人数カウント
        InOutRoomCnt()
        '----名前ラベル表示
        Label_NewEdit()
        ' Normal exit; the JoinEnd label below is reached only through GoTo after a settings
        ' error.
        Exit Sub
JoinEnd:
        Me.Close()
    End Sub
    Private Sub WaveStart()
        ' SoundPlayer.Play plays asynchronously, so the scan handler does not wait for the sound
        ' to finish.
        Dim filePath As String = "C:\WINDOWS\Media\Windows Logoff Sound.wav"
        Dim soundPlayer As New System.Media.SoundPlayer(filePath)
        soundPlayer.Play()
    End Sub
    Private Sub Felica_Read()
        Dim wIDMs As String
        Dim wPMm As String
        Dim wIn As Integer
        Dim ExcuteCase As String
        Dim wOutCnt As Integer
        Try
            ' Network availability is checked on every Timer2 tick; without it the system stops
            ' and the method returns before polling the reader.
            If My.Computer.Network.IsAvailable = True Then
                If felicalib.Polling() = True Then
                    wIDMs = felicalib.getIDm
                    wPMm = felicalib.getPMm
                    ' An empty IDm means no card was read on this poll, and the tick does nothing.
                    If wIDMs <> "" Then
                        ' Debounce: a card held on the reader is seen on every tick, but only the
                        ' first read counts until svCardID is cleared.
                        If svCardID <> wIDMs Then
                            ' False from CardID_Get means a database failure and stops the system;
                            ' True with an empty mdb_CardID means the card is unknown.
                            If CradIDAccess.CardID_Get(wIDMs) = True Then
                                If CradIDAccess.mdb_CardID <> "" Then
                                    svCardID = wIDMs
                                    ExcuteCase = ""
                                    ' State machine on the card row: no entry time gives an entry
                                    ' (history code "1"); entry without exit gives an exit ("3");
                                    ' both set starts a new entry and clears the exit time. So
                                    ' each scan alternates entry and exit.
                                    If CradIDAccess.mdb_InRoom = "" Then
                                        CradIDAccess.mdb_InRoom = Format(Date.Now, "HH:mm")
                                        ExcuteCase = "入室"
                                        ' Counter values are computed here but written to the
                                        ' labels only after CardID_UpDate succeeds, so a failed
                                        ' save leaves the display unchanged.
                                        wIn = Val(LabelInCnt.Text) + 1
                                        wOutCnt = Val(LabelOutCnt.Text)
                                        ' The history row is written before the card row is saved.
                                        InOutrecord_Put("1")
                                    Else
                                        If CradIDAccess.mdb_OutRoom = "" Then
                                            CradIDAccess.mdb_OutRoom = Format(Date.Now, "HH:mm")
                                            ExcuteCase = "退室"
                                            wIn = Val(LabelInCnt.Text)
                                            wOutCnt = Val(LabelOutCnt.Text) + 1
                                            InOutrecord_Put("3")
                                        Else
                                            CradIDAccess.mdb_InRoom = Format(Date.Now, "HH:mm")
                                            CradIDAccess.mdb_OutRoom = ""
                                            ExcuteCase = "入室"
                                            wIn = Val(LabelInCnt.Text) + 1
                                            wOutCnt = Val(LabelOutCnt.Text)
                                            InOutrecord_Put("1")
                                        End If
                                    End If
                                    ' Restarting Timer3 makes the debounce window run from this
                                    ' scan; e.g. mdb_Timer3 = 5 lets the same card count again 5
                                    ' seconds later.
                                    Timer3.Stop()
                                    Timer3.Interval = SystemMstAccess.mdb_Timer3 * 1000
                                    Timer3.Start()
                                    ' Mail goes out only if at least one of the six addresses is
                                    ' flagged, and only while LabelReaderIff is hidden; the label
                                    ' is shown when the system is stopped or mail is paused.
                                    If CradIDAccess.mdb_InOutMailSend1 = True Or _
                                        CradIDAccess.mdb_InOutMailSend2 = True Or _
                                        CradIDAccess.mdb_InOutMailSend3 = True Or _
                                        CradIDAccess.mdb_InOutMailSend4 = True Or _
                                        CradIDAccess.mdb_InOutMailSend5 = True Or _
                                        CradIDAccess.mdb_InOutMailSend6 = True Then
                                        If LabelReaderIff.Visible = False Then
                                            ' Ports 25 and 587 use SendMail on System.Net.Mail;
                                            ' any other port, such as 465, uses SendMail465. The
                                            ' port comes from the entry or exit mail settings,
                                            ' matching the event.
                                            If If(ExcuteCase = "入室", SystemMstAccess.mdb_MailInPort, SystemMstAccess.mdb_MailOutPort) = 25 Or _
                                                       If(ExcuteCase = "入室", SystemMstAccess.mdb_MailInPort, SystemMstAccess.mdb_MailOutPort) = 587 Then
                                                SendMail(ExcuteCase, CradIDAccess.mdb_Name)
                                            Else
                                                SendMail465(ExcuteCase, CradIDAccess.mdb_Name)
                                            End If
                                        End If
                                    End If
                                    ' The mail is sent before this save. If the save fails, the
                                    ' system stops and the form closes, while the mail has already
                                    ' gone out.
                                    If CradIDAccess.CardID_UpDate(Mode.Modify, wIDMs) = True Then
                                        LabelInCnt.Text = wIn
                                        LabelOutCnt.Text = wOutCnt
                                        LabelInOutRoom.Text = ExcuteCase
                                        LabelName.Text = CradIDAccess.mdb_Name & "さん"
                                        ' The label named by the card ID changes colour for the
                                        ' event, and a short sound confirms the scan.
                                        LabelNameColor(CradIDAccess.mdb_CardID, ExcuteCase, CradIDAccess.mdb_InRoom, CradIDAccess.mdb_OutRoom)
                                        WaveStart()
                                    Else
                                        SystemStop()
                                        Me.Close()
                                    End If
                                Else
                                    ' The message appears once per run of unknown scans, because
                                    ' it is skipped while the name label already shows the error
                                    ' text.
                                    If LabelName.Text <> "カード未登録エラー" Then
                                        LabelName.Text = "カード未登録エラー"
                                        MsgBox("　カードが登録されていません。　", MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
                                    End If
                                End If
                            Else
                                SystemStop()
                            End If
                        End If
                    End If
                End If
            Else
                SystemStop()
                MessageBox.Show("　ネットワークに接続されていません。　ネットワークの設定を確認して下さい。　", "あんしんメール入退室配信ソフト")
                Exit Sub
            End If
        Catch ex As Exception
            ' Any exception during polling, lookup, mail or save stops the reader and shows a
            ' generic error.
            SystemStop()
            MessageBox.Show("　システム環境エラー　システムを停止します。　", "あんしんメール入退室配信ソフト")
        End Try
    End Sub
    ''' <summary>
    ''' Empty or null input counts as valid. Otherwise the address is valid when the MailAddress
    ''' constructor parses it without a FormatException.
    ''' </summary>
    Public Shared Function IsValidMailAddress(ByVal address As String) As Boolean
        '空文字を許容する場合
        If String.IsNullOrEmpty(address) Then
            Return True
        End If

        Try
            Dim ma As New MailAddress(address)
            Return True
        Catch ex As FormatException
            Return False
        End Try
    End Function

    '/** メールアドレス生成処理 **/
    Public Shared Function CreateMailAddress(ByVal address As String) As String

        'メールアドレスを生成
        Dim MA() As String = address.Split(New Char() {"@"c}, 2)
        ' An address without "@" reaches no one, so it gives no recipient.
        If MA.Length < 2 Then Return ""

        ' Splits at the first "@" only, so "a@b@c" gives local part "a" and domain "b@c". The
        ' local part is wrapped in quotes to give "a..b"@host from a..b@host, which lets addresses
        ' the parser rejects be tried as quoted local parts.
        Return """" & MA(0) & """@" & MA(1)
    End Function
    Private Sub SendMail(ByVal wInOut As String, ByVal wName As String)
        Dim email As New System.Net.Mail.MailMessage()
        Dim sc As System.Net.Mail.SmtpClient
        ' For each flagged slot, a parsable address is added as is; an unparsable one that
        ' contains "@" is added in quoted form; anything else is skipped, so one bad entry does
        ' not block the others.
        If CradIDAccess.mdb_InOutMailSend1 = True Then
            If IsValidMailAddress(CradIDAccess.mdb_Mail1) = True Then
                email.[To].Add(New MailAddress(CradIDAccess.mdb_Mail1))
            ElseIf CradIDAccess.mdb_Mail1.Contains("@") Then
                email.[To].Add(CreateMailAddress(CradIDAccess.mdb_Mail1))
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend2 = True Then
            If IsValidMailAddress(CradIDAccess.mdb_Mail2) = True Then
                email.[To].Add(New MailAddress(CradIDAccess.mdb_Mail2))
            ElseIf CradIDAccess.mdb_Mail2.Contains("@") Then
                email.[To].Add(CreateMailAddress(CradIDAccess.mdb_Mail2))
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend3 = True Then
            If IsValidMailAddress(CradIDAccess.mdb_Mail3) = True Then
                email.[To].Add(New MailAddress(CradIDAccess.mdb_Mail3))
            ElseIf CradIDAccess.mdb_Mail3.Contains("@") Then
                email.[To].Add(CreateMailAddress(CradIDAccess.mdb_Mail3))
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend4 = True Then
            If IsValidMailAddress(CradIDAccess.mdb_Mail4) = True Then
                email.[To].Add(New MailAddress(CradIDAccess.mdb_Mail4))
            ElseIf CradIDAccess.mdb_Mail4.Contains("@") Then
                email.[To].Add(CreateMailAddress(CradIDAccess.mdb_Mail4))
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend5 = True Then
            If IsValidMailAddress(CradIDAccess.mdb_Mail5) = True Then
                email.[To].Add(New MailAddress(CradIDAccess.mdb_Mail5))
            ElseIf CradIDAccess.mdb_Mail5.Contains("@") Then
                email.[To].Add(CreateMailAddress(CradIDAccess.mdb_Mail5))
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend6 = True Then
            If IsValidMailAddress(CradIDAccess.mdb_Mail6) = True Then
                email.[To].Add(New MailAddress(CradIDAccess.mdb_Mail6))
            ElseIf CradIDAccess.mdb_Mail6.Contains("@") Then
                email.[To].Add(CreateMailAddress(CradIDAccess.mdb_Mail6))
            End If
        End If
        '生成したメールアドレスを設定
        sc = New SmtpClient()
        ' Entry and exit use separate sender, subject, body, host, port and credentials from the
        ' settings row. When mdb_MailAddName is set, the body gets a first line of event +
        ' full-width space + name.
        If wInOut = "入室" Then
            email.From = New MailAddress(SystemMstAccess.mdb_MailInAddress)
            email.Subject = SystemMstAccess.mdb_MailInSubject
            If SystemMstAccess.mdb_MailAddName = True Then
                email.Body = wInOut & "　" & wName & vbCrLf & SystemMstAccess.mdb_MailInBody
            Else
                email.Body = SystemMstAccess.mdb_MailInBody
            End If
            sc.Host = SystemMstAccess.mdb_MailInHost
            sc.Port = SystemMstAccess.mdb_MailInPort
            sc.Credentials = New System.Net.NetworkCredential(SystemMstAccess.mdb_MailInUser, SystemMstAccess.mdb_MailInPassword)
        Else
            email.From = New MailAddress(SystemMstAccess.mdb_MailOutAddress)
            email.Subject = SystemMstAccess.mdb_MailOutSubject
            If SystemMstAccess.mdb_MailAddName = True Then
                email.Body = wInOut & "　" & wName & vbCrLf & SystemMstAccess.mdb_MailOutBody
            Else
                email.Body = SystemMstAccess.mdb_MailOutBody
            End If
            sc.Host = SystemMstAccess.mdb_MailOutHost
            sc.Port = SystemMstAccess.mdb_MailOutPort
            sc.Credentials = New System.Net.NetworkCredential(SystemMstAccess.mdb_MailOutUser, SystemMstAccess.mdb_MailOutPassword)
        End If
        email.Priority = System.Net.Mail.MailPriority.High
        ' Asks the server for delivery notices on failure, success and delay, and marks the mail
        ' high priority.
        email.DeliveryNotificationOptions = _
            System.Net.Mail.DeliveryNotificationOptions.OnFailure Or _
            System.Net.Mail.DeliveryNotificationOptions.OnSuccess Or _
            System.Net.Mail.DeliveryNotificationOptions.Delay
        sc.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network
        ' TLS is always requested. Send is synchronous, so a slow or failing server blocks or
        ' throws into the caller's Catch.
        sc.EnableSsl = True
        sc.Send(email)
        email.Dispose()
    End Sub
    Private Sub SendMail465(ByVal wInOut As String, ByVal wName As String)
        Dim wMailLogin As New NonMailNet.NonMailClass
        Dim wMailTo As String = ""
        Dim wMailBody As String
        Dim wBodyText As String
        ' Builds one comma-separated recipient string. A comma is added only when the string
        ' already has content; a slot whose address fails the parse check is appended in the
        ' quoted form.
        If CradIDAccess.mdb_InOutMailSend1 = True Then
            If IsValidMailAddress(CradIDAccess.mdb_Mail1) = True Then
                wMailTo = CradIDAccess.mdb_Mail1
            Else
                wMailTo = CreateMailAddress(CradIDAccess.mdb_Mail1)
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend2 = True Then
            If wMailTo.Length <> 0 Then
                wMailTo = wMailTo & ","
            End If
            If IsValidMailAddress(CradIDAccess.mdb_Mail2) = True Then
                wMailTo = wMailTo & CradIDAccess.mdb_Mail2
            Else
                wMailTo = wMailTo & CreateMailAddress(CradIDAccess.mdb_Mail2)
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend3 = True Then
            If wMailTo.Length <> 0 Then
                wMailTo = wMailTo & ","
            End If
            If IsValidMailAddress(CradIDAccess.mdb_Mail3) = True Then
                wMailTo = wMailTo & CradIDAccess.mdb_Mail3
            Else
                wMailTo = wMailTo & CreateMailAddress(CradIDAccess.mdb_Mail3)
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend4 = True Then
            If wMailTo.Length <> 0 Then
                wMailTo = wMailTo & ","
            End If
            If IsValidMailAddress(CradIDAccess.mdb_Mail4) = True Then
                wMailTo = wMailTo & CradIDAccess.mdb_Mail4
            Else
                wMailTo = wMailTo & CreateMailAddress(CradIDAccess.mdb_Mail4)
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend5 = True Then
            If wMailTo.Length <> 0 Then
                wMailTo = wMailTo & ","
            End If
            If IsValidMailAddress(CradIDAccess.mdb_Mail5) = True Then
                wMailTo = wMailTo & CradIDAccess.mdb_Mail5
            Else
                wMailTo = wMailTo & CreateMailAddress(CradIDAccess.mdb_Mail5)
            End If
        End If
        If CradIDAccess.mdb_InOutMailSend6 = True Then
            If wMailTo.Length <> 0 Then
                wMailTo = wMailTo & ","
            End If
            If IsValidMailAddress(CradIDAccess.mdb_Mail6) = True Then
                wMailTo = wMailTo & CradIDAccess.mdb_Mail6
            Else
                wMailTo = wMailTo & CreateMailAddress(CradIDAccess.mdb_Mail6)
            End If
        End If
        ' The body rule is the same as in SendMail: the event and name line goes first only when
        ' mdb_MailAddName is set.
        If wInOut = "入室" Then
            wBodyText = SystemMstAccess.mdb_MailInBody
        Else
            wBodyText = SystemMstAccess.mdb_MailOutBody
        End If
        If SystemMstAccess.mdb_MailAddName = True Then
            wMailBody = wInOut & "　" & wName & vbCrLf & wBodyText
        Else
            wMailBody = wBodyText
        End If
        If wInOut = "入室" Then
            ' Entry and exit differ only in the server and account settings passed; both calls
            ' pass the same fixed flags and the "LOGIN" and "SSL" values to the mail component.
            wMailLogin.SmtpSend(SystemMstAccess.mdb_MailInHost, _
                                SystemMstAccess.mdb_MailInPort, _
                                SystemMstAccess.mdb_MailInUser, _
                                SystemMstAccess.mdb_MailInPassword, _
                                SystemMstAccess.mdb_MailInAddress, _
                                wMailTo, _
                                "", _
                                "", _
                                SystemMstAccess.mdb_MailInSubject, _
                                wMailBody, _
                                "", _
                                "LOGIN", _
                                True, _
                                "SSL"
               )
        Else
            wMailLogin.SmtpSend(SystemMstAccess.mdb_MailOutHost, _
                                SystemMstAccess.mdb_MailOutPort, _
                                SystemMstAccess.mdb_MailOutUser, _
                                SystemMstAccess.mdb_MailOutPassword, _
                                SystemMstAccess.mdb_MailOutAddress, _
                                wMailTo, _
                                "", _
                                "", _
                                SystemMstAccess.mdb_MailOutSubject, _
                                wMailBody, _
                                "", _
                                "LOGIN", _
                                True, _
                                "SSL"
               )
        End If
    End Sub

    Public Shared Function IsInternetConnected() As Boolean
        ' FTPサーバーのURIを指定する
        Dim uri As New Uri(Kyotu.cstPaserver & "conectchek.txt")

        ' Reachability test: a timestamp request for a known file on the FTP server. Any
        ' exception, whether DNS, login or a missing file, returns False; success only needs a
        ' response that is then closed.
        Try
            ' 要求を作成する
            Dim request As System.Net.FtpWebRequest = CType(System.Net.FtpWebRequest.Create(uri), System.Net.FtpWebRequest)

            ' リクエストの認証情報を設定
            request.Credentials = New NetworkCredential(Kyotu.cstUserid, Kyotu.cstPass)
            ' メソッドとして MDTM を選ぶ
            request.Method = System.Net.WebRequestMethods.Ftp.GetDateTimestamp

            'FtpWebResponseを取得
            Dim response As System.Net.FtpWebResponse = CType(request.GetResponse(), System.Net.FtpWebResponse)
            '閉じる
            response.Close()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Private Sub TextWrite(ByVal wPath As String, ByVal wUserName As String)
        ' 現在の日付を取得
        Dim strDateTime As String = Now
        Dim encode As Encoding = Encoding.GetEncoding("UTF-8")
        ' ファイルへ書き込み
        Dim sw As StreamWriter = New StreamWriter(wPath & "\" & wUserName & wRunTextName, True, encode)
        ' 現在のDateTimeを書き込む
        sw.WriteLine(strDateTime)
        ' ファイルを閉じる
        sw.Close()
    End Sub

    Private Sub FTPUpLoad(ByVal wPath As String, ByVal wUserName As String)
        Dim path As String
        Dim fs As FileStream
        Dim request As FtpWebRequest
        Dim response As FtpWebResponse
        Dim reqStream As Stream

        ' バッファ
        Dim buffer() As Byte

        ' コピーバッファサイズ
        Dim bufferSize As Integer = 1024

        ' 読み込みサイズ
        Dim readSize As Integer
        ' アップロードファイル名
        path = wPath & "\" & wUserName & wRunTextName

        ' FTPサーバーのURIを指定する
        Dim uri As New Uri(Kyotu.cstRunserver & wUserName & wRunTextName)

        ' 要求を作成する
        request = CType(FtpWebRequest.Create(uri), FtpWebRequest)

        ' リクエストの認証情報を設定
        request.Credentials = New NetworkCredential(Kyotu.cstUserid, Kyotu.cstPass)

        ' メソッドとして STOR を選ぶ
        request.Method = WebRequestMethods.Ftp.UploadFile

        ' 要求が完了した後、コントロール接続をすぐに閉じる
        request.KeepAlive = False

        ' バイナリモードで転送する
        request.UseBinary = True

        ' パッシブモードを無効にする
        request.UsePassive = False

        ' The request stream is opened before the local file. A missing local file therefore
        ' throws after the FTP connection has started, and the exception goes to SystemStart's
        ' caller.
        reqStream = request.GetRequestStream()

        ' ファイルをオープン
        fs = New FileStream(path, FileMode.Open, FileAccess.Read)

        ' バッファの大きさを 1024 バイトに設定
        ReDim buffer(bufferSize - 1)

        ' ファイルの内容をすべて読み込むまで繰り返す
        Do While True
            ' ファイルからデータを読み込む
            readSize = fs.Read(buffer, 0, buffer.Length)

            ' すべて読み終えたとき
            If readSize = 0 Then
                Exit Do
            End If

            ' ストリームに書き込む
            reqStream.Write(buffer, 0, readSize)
        Loop

        ' ファイルをクローズ
        fs.Close()
        ' ストリームをクローズ
        reqStream.Close()

        ' GetResponse after closing the request stream completes the upload and gives the server's
        ' reply; it is closed straight away.
        response = CType(request.GetResponse(), FtpWebResponse)

        ' ステータスをクローズする
        response.Close()
    End Sub
    ''' <summary>
    ''' Start sequence: internet check, optional run-log upload, update check, settings reload,
    ''' optional reader connect, then timers. Each failing step resets the cursor and returns False.
    ''' Only a full success hides the status label and starts polling.
    ''' </summary>
    Public Function SystemStart() As Boolean
        SystemStart = True
        Me.Cursor = Cursors.WaitCursor
        If IsInternetConnected() = True Then
            Me.LabelInternetOK.Text = "ＯＫ"
            Me.LabelInternetOK.ForeColor = System.Drawing.Color.Black
            Dim wFilePath As String
            Dim ExeAddPath As String
            Dim UserName As String
            '----運転ファイルFTP送信
            wFilePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\Dormevel\ContactMailsys"
            ExeAddPath = Application.StartupPath
            ' The run log is written and uploaded only when UPDATE/RunApChek in the ini is "Y".
            ' The user name is the plan name, so the server file is <plan name>Run.txt.
            If iniRead.IniFileRead("UPDATE", "RunApChek", "", wFilePath) = "Y" Then
                UserName = SystemMstAccess.mdb_PlnaName
                TextWrite(ExeAddPath, UserName)
                FTPUpLoad(ExeAddPath, UserName)
            End If
        Else
            MessageBox.Show("　インターネットに接続出来ません。　接続設定を確認して下さい。　", "あんしんメール入退室配信ソフト")
            SystemStart = False
            Me.LabelInternetOK.Text = "ＮＧ"
            Me.LabelInternetOK.ForeColor = System.Drawing.Color.Red
            Me.Cursor = Cursors.Default
            Exit Function
        End If
        ' This may show the update dialog and close the form; execution then still returns here
        ' and continues.
        ApplicationUpdate()
        If SystemMstAccess.SystemMst_Get = False Then
            felicalib.Pasori_Free()
            SystemStart = False
            Me.Cursor = Cursors.Default
            Exit Function
        End If
        '---カードリーダーの有無
        If SystemMstAccess.mdb_CardReader = True Then
            '---USBカードリーダーの接続確認
            If felicalib.Pasori_Connect() = False Then
                ' Runs only when the settings say a reader is present; without a reader the status
                ' shows "無し" and Timer2 is never started, so only the manual mail menu can
                ' register entries.
                MessageBox.Show("　カードリーダーに接続できません。　リーダーの接続を確認して下さい。　", "あんしんメール入退室配信ソフト")
                SystemStart = False
                Me.LabelRederOK.Text = "ＮＧ"
                Me.LabelRederOK.ForeColor = System.Drawing.Color.Red
                Me.Cursor = Cursors.Default
                Exit Function
            Else
                Me.LabelRederOK.Text = "ＯＫ"
                Me.LabelRederOK.ForeColor = System.Drawing.Color.Black
            End If
        Else
            Me.LabelRederOK.Text = "無し"
            Me.LabelRederOK.ForeColor = System.Drawing.Color.Black
        End If
        LabelDriving.Text = "運転中"
        LabelDriving.Visible = True
        PictureDriving.Visible = True
        ' Hiding LabelReaderIff is the running state the scan and mail paths check.
        LabelReaderIff.Visible = False
        LabelInOutRoom.Text = ""
        LabelName.Text = ""
        If SystemMstAccess.mdb_CardReader = True Then
            ' mdb_Timer2 and mdb_Timer3 are in seconds; e.g. 1 and 5 give a 1000 ms poll and a
            ' 5000 ms debounce.
            Timer2.Interval = SystemMstAccess.mdb_Timer2 * 1000
            Timer2.Start()
        End If
        Timer3.Interval = SystemMstAccess.mdb_Timer3 * 1000
        Timer3.Start()
        Me.Cursor = Cursors.Default
    End Function
    Public Function UserRegistChek() As Boolean
        ' Returns True unless setup was never done, which opens the master form, or the user is
        ' unregistered and the setting date is more than 30 days back; registered users skip the
        ' trial test.
        UserRegistChek = True
        If SystemMstAccess.mdb_SettingDate = "" Then
            MessageBox.Show("　この度は、ご利用頂き誠にありがとうございます。" & vbCrLf & vbCrLf & _
                            "　初めに、塾・教室マスタ保守から必要な項目の設定をお願い致します。", "あんしんメール入退室配信ソフト")
            LabelDriving.Visible = True
            UserRegistChek = False
            SystemMaintenance.Show()
            Exit Function
        End If
        If SystemMstAccess.mdb_RegistrationDate = "" Or SystemMstAccess.mdb_UserCD = "" Then
            If SystemMstAccess.mdb_SettingDate < Format(DateAdd("d", -30, Date.Now), "yyyyMMdd") Then
                MessageBox.Show("　申し訳ございません。　試用期間が終了しました。　" & vbCrLf & vbCrLf & _
                                "　引き続きご使用頂くには、購入手続きとユーザー登録をお願い致します", "あんしんメール入退室配信ソフト")
                LabelDriving.Text = "試用完"
                LabelDriving.Visible = True
                UserRegistChek = False
            End If
        End If
    End Function
    Private Sub 運転開始ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 運転開始ToolStripMenuItem.Click, BtnStart.Click
        '----システム稼働状態チェック
        '　False=稼働中
        'True＝停止中（表示中＝停止中)
        Try
            '----システム開始
            If SystemMstAccess.SystemMst_Get() = False Then
                ' Start needs a readable settings row and a plan name, and runs only from the
                ' stopped state, when the label is visible with the stopped text. Mail-paused or
                ' running states fall through to Exit Sub.
                MessageBox.Show("　システム保守の登録が完了していません。　", "あんしんメール入退室配信ソフト")
                Exit Sub
            End If
            If SystemMstAccess.mdb_PlnaName = "" Then
                MessageBox.Show("　初期設定が完了していません。　" & vbCrLf & _
                                "　システム保守・生徒マスタ保守を実行して下さい。　", "あんしんメール入退室配信ソフト")
                Exit Sub
            End If
            If LabelReaderIff.Visible = True And LabelReaderIff.Text = "システム停止中" Then
            Else
                Exit Sub
            End If
            If UserRegistChek() = False Then
                Exit Sub
            End If
            If MessageBox.Show("あんしんメール入退室配信ソフトを開始します。　宜しいですか？　　", "あんしんメール入退室配信ソフト", _
                                                     MessageBoxButtons.YesNo, _
                                                     MessageBoxIcon.Question, _
                                                     MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ProgressStatus.LabelMsg.Text = "ネットワーク接続確認中"
                ProgressStatus.Show(Me)
                ProgressStatus.Refresh()
                ' GetIsNetworkAvailable checks only for a local interface; SystemStart then tests
                ' the internet through FTP.
                If System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() = True Then
                    ProgressStatus.LabelMsg.Text = "インターネット接続確認中"
                    ProgressStatus.Refresh()
                    If SystemStart() = True Then
                        ' The start button stays visible when SystemStart fails, so the user can
                        ' retry.
                        BtnStart.Visible = False
                        ProgressStatus.LabelMsg.Text = "メールサーバー接続確認中"
                        ProgressStatus.Refresh()
                    End If
                    ProgressStatus.Close()
                Else
                    MessageBox.Show("　ネットワークに接続されていません。　", "あんしんメール入退室配信ソフト")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("　システム開始に失敗しました。　" & vbCrLf & ex.Message, "あんしんメール入退室配信ソフト")
        End Try

    End Sub
    Private Sub Timer2Off()
        ' Stops polling and releases the reader; Timer3 keeps running, which only clears the
        ' debounce ID.
        Timer2.Stop()
        LabelDriving.Visible = False
        PictureDriving.Visible = False
        LabelReaderIff.Text = "システム停止中"
        LabelReaderIff.Visible = True
        felicalib.Pasori_Free()
    End Sub
    Private Sub SystemStop()
        ' Does nothing when already stopped. Otherwise it clears the status texts and the debounce
        ' ID, shows the start button and the stopped text, and calls Timer2Off. Many error paths
        ' call it, and it is safe to call twice.
        If LabelReaderIff.Visible = True And LabelReaderIff.Text = "システム停止中" Then
        Else
            LabelInternetOK.Text = ""
            LabelRederOK.Text = ""
            LabelInOutRoom.Text = ""
            LabelName.Text = ""
            svCardID = ""
            LabelReaderIff.Text = "システム停止中"
            LabelReaderIff.Visible = True
            BtnStart.Visible = True
            Timer2Off()
        End If
    End Sub
    Private Sub 運転停止EToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 運転停止ToolStripMenuItem.Click
        ' A visible label means stopped or mail paused; stop is offered only in the full running
        ' state.
        If LabelReaderIff.Visible = True Then
            Exit Sub
        End If
        If MessageBox.Show("あんしんメール入退室配信ソフトを停止します。　宜しいですか？　　", "あんしんメール入退室配信ソフト", _
                                                 MessageBoxButtons.YesNo, _
                                                 MessageBoxIcon.Question, _
                                                 MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            SystemStop()
        End If
    End Sub

    Private Sub メール開始ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メール開始ToolStripMenuItem.Click
        ' Works only in the mail-paused state. The text is reset to the stopped text before
        ' hiding, so a later stop or start check sees consistent values.
        If LabelReaderIff.Visible = True And LabelReaderIff.Text = "入退室メール配信停止中" Then
        Else
            Exit Sub
        End If
        If MessageBox.Show("　入退室メールの配信を開始します。　宜しいですか？　　", "あんしんメール入退室配信ソフト", _
                                                 MessageBoxButtons.YesNo, _
                                                 MessageBoxIcon.Question, _
                                                 MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            LabelReaderIff.Text = "システム停止中"
            LabelReaderIff.Visible = False
        End If
    End Sub

    Private Sub メール停止ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メール停止ToolStripMenuItem.Click
        If LabelReaderIff.Visible = True Then
            Exit Sub
        End If
        If MessageBox.Show("　入退室メールの配信を停止します。　宜しいですか？　　", "あんしんメール入退室配信ソフト", _
                                                 MessageBoxButtons.YesNo, _
                                                 MessageBoxIcon.Question, _
                                                 MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            ' Pausing mail leaves Timer2 running: cards still register and log, but the
            ' hidden-label check in Felica_Read skips sending.
            LabelReaderIff.Text = "入退室メール配信停止中"
            LabelReaderIff.Visible = True
        End If
    End Sub

    Private Sub お知らせメールIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles お知らせメールIToolStripMenuItem.Click
        ' A failed settings read closes the form. An empty plan name sends the user to the master
        ' form first, and a finished trial blocks notice mails.
        If SystemMstAccess.SystemMst_Get() = False Then
            Me.Close()
        Else
            If SystemMstAccess.mdb_PlnaName = "" Then
                MessageBox.Show("　先に、システム保守の登録をお願いします。　", "あんしんメール入退室配信ソフト")
                SystemMaintenance.Show()
                Exit Sub
            End If
        End If
        If LabelDriving.Text = "試用完" Then
            MessageBox.Show("　申し訳ございません。　試用期間が終了しました。　" & vbCrLf & _
                            "　お知らせメールの送信は出来ません。　" & vbCrLf & vbCrLf & _
                            "　引き続きご使用頂くには、購入手続きとユーザー登録をお願い致します", "あんしんメール入退室配信ソフト")
            Exit Sub
        End If
        NoticeMailSend.Show()
    End Sub

    Private Sub 入退室訂正メールToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 入退室訂正メールToolStripMenuItem.Click
        If SystemMstAccess.SystemMst_Get() = False Then
            Me.Close()
        Else
            If SystemMstAccess.mdb_PlnaName = "" Then
                MessageBox.Show("　先に、システム保守の登録をお願いします。　", "あんしんメール入退室配信ソフト")
                SystemMaintenance.Show()
                Exit Sub
            End If
        End If
        If LabelDriving.Text = "試用完" Then
            MessageBox.Show("　申し訳ございません。　試用期間が終了しました。　" & vbCrLf & _
                            "　訂正メールの送信は出来ません。　" & vbCrLf & vbCrLf & _
                            "　引き続きご使用頂くには、購入手続きとユーザー登録をお願い致します", "あんしんメール入退室配信ソフト")
            Exit Sub
        End If
        CancelInOut.Show()
    End Sub

    Private Sub ICカード保守CToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ICカード保守CToolStripMenuItem.Click
        If SystemMstAccess.SystemMst_Get() = False Then
            Me.Close()
        Else
            If SystemMstAccess.mdb_PlnaName = "" Then
                MessageBox.Show("　先に、システム保守の登録をお願いします。　", "あんしんメール入退室配信ソフト")
                SystemMaintenance.Show()
                Exit Sub
            End If
        End If
        ' Card maintenance stops the reader first, so a card presented for registration is not
        ' taken as an entry or exit.
        SystemStop()
        CardMaintenance.Show()
    End Sub

    Private Sub ICカード一覧LToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ICカード一覧LToolStripMenuItem.Click
        SystemStop()
        CardIDList.Show()
    End Sub

    Private Sub 塾教室マスタToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 塾教室マスタToolStripMenuItem.Click
        SystemStop()
        SystemMaintenance.Show()
    End Sub

    Private Sub 入退室初期化IToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 入退室初期化IToolStripMenuItem1.Click
        If MessageBox.Show("　　入退室記録を初期化します。　宜しいですか？　　", "あんしんメール入退室配信ソフト", _
                                                 MessageBoxButtons.YesNo, _
                                                 MessageBoxIcon.Question, _
                                                 MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            ' Resets the card entry state after confirmation; the return value is not checked and
            ' the counter labels are not refreshed here.
            CradIDAccess.CardID_Init()
        End If
    End Sub

    Private Sub ヘルプToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ヘルプToolStripMenuItem2.Click
        Help.ShowHelp(Me, "Help\ContactMailsys.chm")
    End Sub

    Private Sub 購入手続きOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 購入手続きOToolStripMenuItem.Click
        System.Diagnostics.Process.Start(Kyotu.cstOdserver)
    End Sub

    Private Sub ユーザーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ユーザーToolStripMenuItem.Click
        SystemStop()
        UserRegist.Show()
    End Sub

    Private Sub 問い合せToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 問い合せToolStripMenuItem2.Click
        System.Diagnostics.Process.Start(Kyotu.cstinquiry)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Clock label, updated each second by Timer1.
        Label1.Text = Format(DateTime.Now, "HH:mm:ss")
    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Felica_Read()
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' Timer3 keeps ticking, so svCardID is cleared every mdb_Timer3 seconds even without a
        ' scan.
        svCardID = ""
    End Sub

    Private Sub 終了XToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了XToolStripMenuItem1.Click
        If LabelReaderIff.Visible = False Then
            ' Releases the reader only when the label is hidden; in the stopped state Timer2Off
            ' has already freed it.
            felicalib.Pasori_Free()
        End If
        Me.Close()
    End Sub

    Public Sub LabelNameColor(ByVal wLabelName As String, ByVal wInOut As String, ByVal wInRoom As String, ByVal wOutRoom As String)
        ' 指定した名前のコントロールを再帰的に探す
        Dim controls() As Control = Me.Controls.Find(wLabelName, True)

        ' 探しているコントロールが見つかったかどうかを調べる
        If controls.Length > 0 Then
            ' Entry shows navy on gold and exit white on dodger blue. The two cancel events reset
            ' to black on the form colour. The two correction events change only the tooltip. Any
            ' other event value changes nothing.
            If wInOut = "入室" Then
                CType(controls(0), Label).ForeColor = Color.Navy
                CType(controls(0), Label).BackColor = Color.Gold
                CType(controls(0), Label).BorderStyle = BorderStyle.FixedSingle
                ToolTip1.SetToolTip(controls(0), "入室 " & wInRoom & " / 退室 " & wOutRoom)
            Else
                If wInOut = "退室" Then
                    CType(controls(0), Label).ForeColor = Color.White
                    CType(controls(0), Label).BackColor = Color.DodgerBlue
                    CType(controls(0), Label).BorderStyle = BorderStyle.FixedSingle
                    ToolTip1.SetToolTip(controls(0), "入室 " & wInRoom & " / 退室 " & wOutRoom)
                Else
                    If wInOut = "入室訂正" Then
                        ToolTip1.SetToolTip(controls(0), "入室 " & wInRoom & " / 退室 " & wOutRoom)
                    Else
                        If wInOut = "入室取消" Then
                            CType(controls(0), Label).ForeColor = Color.Black
                            CType(controls(0), Label).BackColor = Me.BackColor
                            CType(controls(0), Label).BorderStyle = BorderStyle.FixedSingle
                            ToolTip1.SetToolTip(controls(0), "入室 " & wInRoom & " / 退室 " & wOutRoom)
                        Else
                            If wInOut = "退室訂正" Then
                                ToolTip1.SetToolTip(controls(0), "入室 " & wInRoom & " / 退室 " & wOutRoom)
                            Else
                                If wInOut = "退室取消" Then
                                    CType(controls(0), Label).ForeColor = Color.Black
                                    CType(controls(0), Label).BackColor = Me.BackColor
                                    CType(controls(0), Label).BorderStyle = BorderStyle.FixedSingle
                                    ToolTip1.SetToolTip(controls(0), "入室 " & wInRoom & " / 退室 " & wOutRoom)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    Public Sub LabelNameAdd(ByVal wMode As Integer, ByVal ix As Integer, ByVal iy As Integer, ByVal wCareId As String, ByVal wName As String, _
                            ByVal wInRoom As String, ByVal wOutRoom As String)

        Dim wMsg As String

        Dim iPY As Long
        Dim iPx As Long

        ' Mode 0 takes ix/iy as pixel coordinates, as loaded from the table. Other modes take grid
        ' slots (column ix, row iy), turn them into pixels and save them to the card row, adding
        ' the row if the card is not yet stored.
        If wMode = 0 Then
            iPY = iy
            iPx = ix
        Else
            ' Grid pitch is 37 px down and 115 px across with a 10 px margin, for 110x35 labels;
            ' e.g. slot ix=2, iy=3 lands at x=240, y=121.
            iPY = 10 + (iy * 37)
            iPx = 10 + (ix * 115)
            If CradIDAccess.CardID_Get(wCareId) = True Then
                CradIDAccess.mdb_LocationX = iPx
                CradIDAccess.mdb_LocationY = iPY
                If CradIDAccess.mdb_CardID = "" Then
                    CradIDAccess.CardID_Add(wCareId)
                Else
                    If CradIDAccess.CardID_UpDate(Mode.Modify, wCareId) = False Then
                        SystemStop()
                    End If
                End If
            Else
                SystemStop()
                Me.Close()
            End If
        End If
        LabelInfo = New Label
        ' The label's Name is the card ID, which LabelNameColor, LabelNameUpdate, LabelDelete and
        ' the context menu use to find it.
        LabelInfo.Name = wCareId
        LabelInfo.Text = wName
        LabelInfo.AutoSize = False
        LabelInfo.TextAlign = ContentAlignment.MiddleCenter
        LabelInfo.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
        LabelInfo.BorderStyle = BorderStyle.FixedSingle
        LabelInfo.BackColor = System.Drawing.ColorTranslator.FromWin32(SystemMstAccess.mdb_Color)
        LabelInfo.Font = New Font("MS UI Gothic", 12)
        LabelInfo.ForeColor = System.Drawing.Color.Black
        LabelInfo.Font = New Font(LabelInfo.Font, LabelInfo.Font.Style Or FontStyle.Bold)
        LabelInfo.Location = New Point(iPx, iPY)
        LabelInfo.Size = New Size(110, 35)
        PanelInfo.Controls.Add(LabelInfo)
        ' Every label shares one set of mouse handlers, which act on the sender.
        AddHandler LabelInfo.MouseDown, AddressOf LabelInfo_MouseDown
        AddHandler LabelInfo.MouseMove, AddressOf LabelInfo_MouseMove
        AddHandler LabelInfo.MouseUp, AddressOf LabelInfo_MouseUp
        AddHandler LabelInfo.DoubleClick, AddressOf LabelInfo_DoubleClick
        ' Initial colour from the stored times: none set leaves the default; entry only gives the
        ' entry style; an exit time gives the exit style.
        If wInRoom = "" And wOutRoom = "" Then
            wMsg = ""
        Else
            If wOutRoom = "" Then
                LabelNameColor(wCareId, "入室", wInRoom, wOutRoom)
            Else
                LabelNameColor(wCareId, "退室", wInRoom, wOutRoom)
            End If
        End If
    End Sub
    Private Sub Label_NewEdit()
        Dim ix As Integer = 0
        Dim iy As Integer = 0
        Dim wRecord As SqlServerCe.SqlCeDataReader
        Me.SuspendLayout()
        ' Reads every card row and builds one label each at its stored LocationX/Y. An empty table
        ' returns early and leaves wLabel_ix/wLabel_iy unchanged.
        wRecord = CradIDAccess.CardIDNext_Read
        If wRecord.Read() = False Then
            wRecord.Close()
            Me.ResumeLayout(False)
            Exit Sub
        End If
        Do
            ' The reader values are strings passed to Integer parameters, so they go through
            ' implicit conversion.
            LabelNameAdd(0, wRecord("LocationX").ToString, wRecord("LocationY").ToString, wRecord("CardID").ToString, wRecord("Name").ToString, _
                        wRecord("InRoom").ToString, wRecord("OutRoom").ToString)
            ' ix/iy only count records in columns of ten rows; e.g. after 23 records ix=2 and
            ' iy=3, the next free slot stored below.
            If iy = 9 Then
                iy = 0
                ix = ix + 1
            Else
                iy = iy + 1
            End If
        Loop While wRecord.Read()
        wRecord.Close()
        wLabel_ix = ix
        wLabel_iy = iy
        Me.ResumeLayout(False)
    End Sub
    Public Sub LabelNameUpdate(ByVal wCareNo As String, ByVal wName As String, ByVal wCareNosv As String)
        ' With no previous ID, only the text changes. With one, the label found under the old ID
        ' also takes the new ID as Name, so later lookups by the new card ID find it.
        If wCareNosv = "" Then
            Dim controls() As Control = Me.Controls.Find(wCareNo, True)
            If controls.Length > 0 Then
                CType(controls(0), Label).Text = wName
            End If
        Else
            Dim controls() As Control = Me.Controls.Find(wCareNosv, True)
            If controls.Length > 0 Then
                CType(controls(0), Label).Text = wName
                CType(controls(0), Label).Name = wCareNo
            End If
        End If
    End Sub
    Public Sub LabelDelete(ByVal wCareNo As String)
        ' Finds by card ID anywhere on the form but removes from PanelInfo, where the name labels
        ' live.
        Dim controls() As Control = Me.Controls.Find(wCareNo, True)
        If controls.Length > 0 Then
            PanelInfo.Controls.Remove(CType(controls(0), Label))
        End If
    End Sub
    Private Sub LabelInfo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' マウスのボタンの値を調べる
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' 左クリック
            ' ドラッグ開始位置を記憶する
            startX = e.X
            ' A left press records the grab point and raises the label above overlapping ones.
            startY = e.Y
            ' コントロールをフォームの一番上に移動
            sender.BringToFront()
        ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' 右クリック
            Dim p As System.Drawing.Point
            ' 座標
            p = System.Windows.Forms.Cursor.Position
            ' A right press records which card the context menu is for before showing it at the
            ' cursor.
            wLabelMouseDownName = sender.name
            ' コンテキストメニューを表示
            ContextMenuStrip2.Show(p)
        End If
    End Sub

    Private Sub LabelInfo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' ドラッグ中で移動操作が行われている
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' Moves by the offset from the grab point. A step that would cross the 10 px margin on
            ' any panel side is dropped, not clamped; e.g. Top 15, startY 20 and e.Y 10 give 5,
            ' which is below 10, so nothing moves.
            Dim tmpSender As Control
            tmpSender = sender
            ' 上に移動しようとしているのを阻止
            If tmpSender.Top + e.Y - startY < 10 Then
                Return
            End If
            ' 下に移動しようとしているのを阻止
            If tmpSender.Top + e.Y - startY > (PanelInfo.Height - (tmpSender.Height + 10)) Then
                Return
            End If
            ' 左に移動しようとしているのを阻止
            If tmpSender.Left + e.X - startX < 10 Then
                Return
            End If
            ' 右に移動しようとしているのを阻止
            If tmpSender.Left + e.X - startX > (PanelInfo.Width - (tmpSender.Width + 10)) Then
                Return
            End If
            ' ドラッグ開始位置からの相対距離だけコントロールを移動
            tmpSender.Left = tmpSender.Left + e.X - startX
            ' Drag positions are not written to the database here; they are saved when
            ' NameLabelSort calls LabelLocationUpdater.
            tmpSender.Top = tmpSender.Top + e.Y - startY
            PanelInfo.Refresh()
        End If
    End Sub
    Private Sub LabelInfo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' ドラッグ中で移動操作が行われている
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' Repeats the last move with the same margin checks on release and refreshes the whole
            ' form.
            Dim tmpSender As Control
            tmpSender = sender
            ' 上に移動しようとしているのを阻止
            If tmpSender.Top + e.Y - startY < 10 Then
                Return
            End If
            ' 下に移動しようとしているのを阻止
            If tmpSender.Top + e.Y - startY > (PanelInfo.Height - (tmpSender.Height + 10)) Then
                Return
            End If
            ' 左に移動しようとしているのを阻止
            If tmpSender.Left + e.X - startX < 10 Then
                Return
            End If
            ' 右に移動しようとしているのを阻止
            If tmpSender.Left + e.X - startX > (PanelInfo.Width - (tmpSender.Width + 10)) Then
                Return
            End If
            ' ドラッグ開始位置からの相対距離だけコントロールを移動
            tmpSender.Left = tmpSender.Left + e.X - startX
            tmpSender.Top = tmpSender.Top + e.Y - startY
            Me.Refresh()
        End If
    End Sub
    Public Sub LabelAlignment(ByVal ix As Integer, ByVal iy As Integer, ByVal wName As String)
        Dim iPy As Long
        Dim iPx As Long
        Dim ctl As Label
        ' Same grid rule as LabelNameAdd: x = 10 + ix*115 and y = 10 + iy*37. The label is looked
        ' up by Name in PanelInfo's control collection.
        iPy = 10 + (iy * 37)
        iPx = 10 + (ix * 115)
        ctl = CType(PanelInfo.Controls.Item(wName), Label)
        ctl.Location = New Point(iPx, iPy)
    End Sub
    Private Sub LabelLocationUpdater()
        Dim tmpSender As Control
        ' Saves every panel label's position to its card row, adding missing rows. An update
        ' failure stops the system; a read failure also closes the form.
        For Each tmpSender In PanelInfo.Controls
            If CradIDAccess.CardID_Get(tmpSender.Name) = True Then
                CradIDAccess.mdb_LocationX = tmpSender.Left
                CradIDAccess.mdb_LocationY = tmpSender.Top
                If CradIDAccess.mdb_CardID = "" Then
                    CradIDAccess.CardID_Add(tmpSender.Name)
                Else
                    If CradIDAccess.CardID_UpDate(Mode.Modify, tmpSender.Name) = False Then
                        SystemStop()
                    End If
                End If
            Else
                SystemStop()
                Me.Close()
            End If
        Next
    End Sub
    Private Sub NameLabelSort()

        Dim ix As Integer = 0
        Dim iy As Integer = 0
        Dim i As Integer

        ' Sort する
        Dim obj As Object()() = New Object(1)() {}
        ' Array.Sort with a key array and an items array reorders the names along with their
        ' position keys, giving labels ordered column by column, then row.
        obj(0) = key_no.ToArray()     ' キー配列のコピー用の配列オブジェクトを作成
        obj(1) = value_name.ToArray() ' 値配列のコピー用の配列オブジェクトを作成
        Array.Sort(Of Object, Object)(obj(0), obj(1)) 'Sort 実行
        Me.SuspendLayout()
        ' Refills the grid in sorted order, ten rows per column, then saves all positions. Labels
        ' keep their relative order but close any gaps.
        For i = 0 To obj(0).Length - 1
            LabelAlignment(ix, iy, obj(1)(i))
            If iy = 9 Then
                iy = 0
                ix = ix + 1
            Else
                iy = iy + 1
            End If
        Next

        wLabel_ix = ix
        wLabel_iy = iy
        LabelLocationUpdater()
        Me.ResumeLayout(False)
        PanelInfo.Refresh()
    End Sub

    Private Sub 名前ラベル整列_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 名前ラベル整列.Click
        ProgressStatus.LabelMsg.Text = "名前ラベル整列処理中"
        ProgressStatus.Show(Me)
        ProgressStatus.Refresh()
        Cursor.Current = Cursors.WaitCursor
        key_no.Clear()
        value_name.Clear()
        value_text.Clear()
        For Each ctl As Control In PanelInfo.Controls
            Dim sort_no As Long
            ' Sort key = (column + 1) * 1000 + (row + 1), using the grid pitch; e.g. Left 240, Top
            ' 85 gives 3*1000 + 3 = 3003, so a label in column 2 sorts before any label in column
            ' 3, whatever its row.
            sort_no = ((Int(ctl.Left / 115) + 1) * 1000) + (Int(ctl.Top / 37) + 1)
            key_no.Add(sort_no)
            value_name.Add(ctl.Name)
            value_text.Add(ctl.Text)
        Next
        NameLabelSort()
        Cursor.Current = Cursors.Default
        ProgressStatus.Close()
    End Sub
    Private Sub PanelInfo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelInfo.MouseDown
        ' マウスの右ボタンが押された場合に限定する
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' A right click on the empty panel opens the panel menu; right clicks on labels are
            ' handled by LabelInfo_MouseDown instead.
            Dim p As System.Drawing.Point
            ' 座標
            p = System.Windows.Forms.Cursor.Position
            ContextMenuStrip1.Show(p)
        End If
    End Sub

    Private Sub LabelInfo_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A database failure stops the system. A known card opens maintenance in edit mode with
        ' all its fields copied in. An unknown card opens it in register mode. Either way the
        ' reader stops first.
        If CradIDAccess.CardID_Get(sender.name) = False Then
            SystemStop()
        Else
            If CradIDAccess.mdb_CardID <> "" Then
                CardMaintenance.LabelMode.Text = "修正"
                CardMaintenance.TextCardID.Text = CradIDAccess.mdb_CardID
                CardMaintenance.TextCardNo.Text = CradIDAccess.mdb_CardNo
                CardMaintenance.TextName.Text = CradIDAccess.mdb_Name
                CardMaintenance.TextMail1.Text = CradIDAccess.mdb_Mail1
                CardMaintenance.TextMail2.Text = CradIDAccess.mdb_Mail2
                CardMaintenance.TextMail3.Text = CradIDAccess.mdb_Mail3
                CardMaintenance.TextMail4.Text = CradIDAccess.mdb_Mail4
                CardMaintenance.TextMail5.Text = CradIDAccess.mdb_Mail5
                CardMaintenance.TextMail6.Text = CradIDAccess.mdb_Mail6
                CardMaintenance.CheckInOutMailSend1.Checked = CradIDAccess.mdb_InOutMailSend1
                CardMaintenance.CheckInOutMailSend2.Checked = CradIDAccess.mdb_InOutMailSend2
                CardMaintenance.CheckInOutMailSend3.Checked = CradIDAccess.mdb_InOutMailSend3
                CardMaintenance.CheckInOutMailSend4.Checked = CradIDAccess.mdb_InOutMailSend4
                CardMaintenance.CheckInOutMailSend5.Checked = CradIDAccess.mdb_InOutMailSend5
                CardMaintenance.CheckInOutMailSend6.Checked = CradIDAccess.mdb_InOutMailSend6
                CardMaintenance.CheckNoticeMailSend1.Checked = CradIDAccess.mdb_NoticeMailSend1
                CardMaintenance.CheckNoticeMailSend2.Checked = CradIDAccess.mdb_NoticeMailSend2
                CardMaintenance.CheckNoticeMailSend3.Checked = CradIDAccess.mdb_NoticeMailSend3
                CardMaintenance.CheckNoticeMailSend4.Checked = CradIDAccess.mdb_NoticeMailSend4
                CardMaintenance.CheckNoticeMailSend5.Checked = CradIDAccess.mdb_NoticeMailSend5
                CardMaintenance.CheckNoticeMailSend6.Checked = CradIDAccess.mdb_NoticeMailSend6
            Else
                CardMaintenance.LabelMode.Text = "登録"
                If CardMaintenance.TextCardNo.Text <> "" Then
                    CardMaintenance.TextName.Focus()
                End If
            End If
            SystemStop()
            CardMaintenance.TextList.Text = "Main"
            CardMaintenance.Show()
        End If
    End Sub
    Private Sub InOutrecord_Put(ByVal wKbn As String)
        ' Copies the loaded card row into the history accessor with today's yyyyMMdd and the
        ' current HH:mm. The code is "1" for entry and "3" for exit; callers must run CardID_Get
        ' first.
        SQLinoutrecordAccess.mdb_CardID = CradIDAccess.mdb_CardID
        SQLinoutrecordAccess.mdb_CardNo = CradIDAccess.mdb_CardNo
        SQLinoutrecordAccess.mdb_Name = CradIDAccess.mdb_Name
        SQLinoutrecordAccess.mdb_InDay = Format(Date.Now, "yyyyMMdd")
        SQLinoutrecordAccess.mdb_InOutkbn = wKbn
        SQLinoutrecordAccess.mdb_InOutroom = Format(Date.Now, "HH:mm")
        SQLinoutrecordAccess.InOutrecord_Add(SQLinoutrecordAccess.mdb_CardID)
    End Sub
    Private Sub あんしんメール配信_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles あんしんメール配信.Click
        Dim SprCardID As String
        Dim wInRoom As String
        '----システム停止中に表示
        If BtnStart.Visible = True Then
            MessageBox.Show("　システム停止中です。　あんしんメールを送信出来ません。　", "あんしんメール入退室配信ソフト")
            Exit Sub
        End If
        If MessageBox.Show("　あんしんメールを配信します。　宜しいですか？　　", "あんしんメール入退室配信ソフト", _
                                         MessageBoxButtons.YesNo, _
                                         MessageBoxIcon.Question, _
                                         MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        If My.Computer.Network.IsAvailable = True Then
        Else
            MessageBox.Show("　ネットワークに接続されていません。　ネットワークの設定を確認して下さい。　", "あんしんメール入退室配信ソフト")
            SystemStop()
            Exit Sub
        End If
        SprCardID = wLabelMouseDownName
        If svCardID <> SprCardID Then
            If CradIDAccess.CardID_Get(SprCardID) = True Then
                If CradIDAccess.mdb_CardID <> "" Then
                    svCardID = SprCardID
                    If CradIDAccess.mdb_InRoom = "" Then
                        CradIDAccess.mdb_InRoom = Format(Date.Now, "HH:mm")
                        wInRoom = "入室"
                        ' Here the counter labels change before the save, unlike the scan path,
                        ' which waits for CardID_UpDate.
                        LabelInCnt.Text = Val(LabelInCnt.Text) + 1
                        InOutrecord_Put("1")
                    Else
                        If CradIDAccess.mdb_OutRoom = "" Then
                            CradIDAccess.mdb_OutRoom = Format(Date.Now, "HH:mm")
                            wInRoom = "退室"
                            LabelOutCnt.Text = Val(LabelOutCnt.Text) + 1
                            InOutrecord_Put("3")
                        Else
                            CradIDAccess.mdb_InRoom = Format(Date.Now, "HH:mm")
                            CradIDAccess.mdb_OutRoom = ""
                            wInRoom = "入室"
                            LabelInCnt.Text = Val(LabelInCnt.Text) + 1
                            InOutrecord_Put("1")
                        End If
                    End If
                    If CradIDAccess.CardID_UpDate(Mode.Modify, SprCardID) = True Then
                        Timer3.Stop()
                        Timer3.Interval = SystemMstAccess.mdb_Timer3 * 1000
                        Timer3.Start()
                        LabelInOutRoom.Text = wInRoom
                        LabelName.Text = CradIDAccess.mdb_Name & "さん"
                        If CradIDAccess.mdb_InOutMailSend1 = True Or _
                            CradIDAccess.mdb_InOutMailSend2 = True Or _
                            CradIDAccess.mdb_InOutMailSend3 = True Or _
                            CradIDAccess.mdb_InOutMailSend4 = True Or _
                            CradIDAccess.mdb_InOutMailSend5 = True Or _
                            CradIDAccess.mdb_InOutMailSend6 = True Then
                            If LabelReaderIff.Visible = False Then
                                ' Send errors are caught here, stopping the system; the card row
                                ' has already been saved by this point.
                                Try
                                    If If(wInRoom = "入室", SystemMstAccess.mdb_MailInPort, SystemMstAccess.mdb_MailOutPort) = 25 Or _
                                               If(wInRoom = "入室", SystemMstAccess.mdb_MailInPort, SystemMstAccess.mdb_MailOutPort) = 587 Then
                                        SendMail(wInRoom, CradIDAccess.mdb_Name)
                                    Else
                                        SendMail465(wInRoom, CradIDAccess.mdb_Name)
                                    End If
                                Catch ex As Exception
                                    SystemStop()
                                    MessageBox.Show("　システム環境エラー　システムを停止します。　", "あんしんメール入退室配信ソフト")
                                End Try
                            End If
                        End If
                        LabelNameColor(CradIDAccess.mdb_CardID, wInRoom, CradIDAccess.mdb_InRoom, CradIDAccess.mdb_OutRoom)
                        WaveStart()
                    Else
                        SystemStop()
                        Me.Close()
                    End If
                Else
                    If LabelName.Text <> "カード未登録エラー" Then
                        LabelName.Text = "カード未登録エラー"
                        MsgBox("　カードＩＤが登録されていません。　", MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
                    End If
                End If
            Else
                ' A failed card lookup only stops polling and releases the reader, without the
                ' full SystemStop reset.
                Timer2Off()
            End If
        End If
    End Sub
    Function FileNameGet() As ArrayList
        ' エラーになった場合は、N1 へ移る
        On Error GoTo N1
        ' On Error routes any failure to N1, which closes what was opened and returns an empty
        ' list, so callers see "no files" instead of an exception.
        Dim request As FtpWebRequest
        Dim response As FtpWebResponse
        Dim sr As StreamReader
        Dim strBuffer As ArrayList = New ArrayList()

        ' FTPサーバーのURIを指定する
        Dim uri As New Uri(Kyotu.cstUpserver)

        ' 要求を作成する
        request = CType(WebRequest.Create(uri), FtpWebRequest)

        ' リクエストの認証情報を設定
        request.Credentials = New NetworkCredential(Kyotu.cstUserid, Kyotu.cstPass)

        ' コマンドに応じたメソッドを設定
        request.Method = WebRequestMethods.Ftp.ListDirectoryDetails

        ' 要求が完了した後、コントロール接続をすぐに閉じる
        request.KeepAlive = False

        ' パッシブモードを無効にする
        request.UsePassive = False

        ' FtpWebResponseを取得
        response = CType(request.GetResponse(), FtpWebResponse)

        ' StreamReaderでレスポンスどり
        sr = New StreamReader(response.GetResponseStream())

        ' Each line of the detailed listing becomes one list entry; ApplicationUpdate parses the
        ' names from these lines.
        strBuffer.Clear()
        Do While (sr.EndOfStream = False)
            strBuffer.Add(sr.ReadLine)
        Loop

        ' StreamReaderをクローズする
        sr.Close()

        ' FtpWebResponseをクローズ
        response.Close()

        Return strBuffer

N1:
        ' 例外が発生した時の処理
        If Not sr Is Nothing Then sr.Close()
        If Not response Is Nothing Then response.Close()
        strBuffer.Clear()

        Return strBuffer
    End Function
    Public Function FTPUpDateGet(ByVal wFilename As String) As String
        On Error GoTo N1
        Dim request As FtpWebRequest
        Dim response As FtpWebResponse

        ' FTPサーバー上のファイルの更新日時を取得する
        Dim uriString As String = Kyotu.cstUpserver & wFilename

        ' 対象ファイルのURIを指定する
        Dim uri As New Uri(uriString)

        ' 要求を作成する
        request = CType(WebRequest.Create(uri), FtpWebRequest)

        ' リクエストの認証情報を設定
        request.Credentials = New NetworkCredential(Kyotu.cstUserid, Kyotu.cstPass)

        'メソッドとして MDTM を選ぶ
        request.Method = WebRequestMethods.Ftp.GetDateTimestamp
        'FtpWebResponseを取得
        response = CType(request.GetResponse(), FtpWebResponse)

        '閉じる
        response.Close()

        ' Returns the server timestamp in a fixed-width, most-significant-first format, so plain
        ' string comparison orders the times. An error before a response returns "".
        FTPUpDateGet = response.LastModified.ToString("yyyy/MM/dd HH:mm:ss")

        Exit Function
N1:
        FTPUpDateGet = ""
        If Not response Is Nothing Then FTPUpDateGet = response.LastModified.ToString("yyyy/MM/dd HH:mm:ss")


    End Function

    Public Function MyUpDateGet(ByVal wFilename As String) As String
        Dim dtUpDate As DateTime

        ' Local last-write time in the same format as FTPUpDateGet. A missing local file yields a
        ' very early timestamp, so any server file compares as newer.
        MyUpDateGet = ""
        dtUpDate = System.IO.File.GetLastWriteTime(wFilename)
        MyUpDateGet = dtUpDate.ToString("yyyy/MM/dd HH:mm:ss")
    End Function
    Private Sub ProcessStart(ByVal stCurrentDir As String)
        System.Diagnostics.Process.Start(stCurrentDir & "\ApplicationCopy.exe")
    End Sub
    Private Sub ApplicationUpdate()
        Dim FTPFileName As ArrayList
        Dim MyFileName As String
        Dim Flg As Boolean = False

        Dim Mypath As String
        Dim MyFilePath As String
        Dim UpdateApcation As String
        Dim wFilePath As String

        Try

            wFilePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\Dormevel\ContactMailsys"
            ' UPDATE/NewApChek = "N" turns the check off; any other value, including empty, runs
            ' it.
            UpdateApcation = iniRead.IniFileRead("UPDATE", "NewApChek", "", wFilePath)
            If UpdateApcation = "N" Then
                Exit Sub
            End If

            Mypath = My.Application.Info.DirectoryPath

            FTPFileName = FileNameGet()

            Dim intI As Integer

            For intI = 0 To FTPFileName.Count - 1
                ' Takes the text from index 61 of each listing line, trimmed, as the name. A
                ' shorter line throws and lands in the Catch, which ends the whole check. Names of
                ' five characters or fewer are skipped.
                MyFileName = FTPFileName.Item(intI).ToString.Substring(61, Len(FTPFileName.Item(intI).ToString) - 61).Trim
                If Len(MyFileName) > 5 Then
                    MyFilePath = Mypath & "\" & MyFileName
                    '　サーバー側のファイルが新しいかどうか調べる
                    If (FTPUpDateGet(MyFileName) > MyUpDateGet(MyFilePath)) Then
                        ' String comparison of the two formatted timestamps. An empty server value
                        ' never compares greater, so a failed timestamp request never flags an
                        ' update.
                        Flg = True
                    End If

                End If
            Next

            If Flg = True Then
                ProgressStatus.Close()
                Dim UpDateDlg As New UpDateDialog
                ' 更新確認ダイアログを表示する
                If UpDateDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    '--CopyProgram
                    ProcessStart(Mypath)
                    ' When confirmed, the copy program in the application folder starts and this
                    ' form closes.
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("　アプリケーション更新エラー　" & ex.Message, "あんしんメール入退室配信ソフト")
        End Try

    End Sub
    Private Sub 入退室リストMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 入退室リストMenuItem.Click
        InOutlist.Show()
    End Sub

End Class
