' Holds the single settings row of the SystemMst table in a SQL Server Compact database as a set
' of in-memory properties, and moves it between memory and that table. SystemMst_Get fills the
' properties from the first row that SELECT * returns, and Mdb_Init clears them. SystemMst_UpDate
' or SystemMst_Add then writes them back as one UPDATE or INSERT statement built by string
' concatenation. Both writers target the row whose cd equals mdb_SystemMstKey, so a row created by
' SystemMst_Add is the one SystemMst_UpDate later changes. Each database method opens and closes
' its own connection from cstOleDB, shows errors in a message box and returns False instead of
' rethrowing.
Imports System.Data.SqlServerCe

Public Class SQLSysTemMst

    Private svConnectionString As String
    Private iniRead As New InitialProcedure

    'システム情報
    Protected _mdb_PlnaName As String 'プランニング名
    ''' <summary>
    ''' Together with _mdb_PlnaName above, these hold the name, postal code, address and phone
    ''' details as plain text. SystemMst_Get fills each one from the column of the same name, and a
    ''' NULL column there arrives as an empty string because DBNull.ToString returns "".
    ''' </summary>
    Protected _mdb_PostNo As String '郵便番号
    Protected _mdb_Address1 As String '住所１
    Protected _mdb_Address2 As String '住所２
    Protected _mdb_Tel As String '電話番号
    Protected _mdb_Fax As String 'FAX番号

    ''' <summary>
    ''' Five groups of seven fields follow, one group each for the In, Out, Correction, Contact and
    ''' Regist mails: subject, body, address, host, port, user and password. In all three SQL
    ''' statements the User and Password fields map to columns ending in UserID and Pword, not to
    ''' columns named User or Password.
    ''' </summary>
    Protected _mdb_MailInSubject As String
    Protected _mdb_MailInBody As String
    Protected _mdb_MailInAddress As String
    Protected _mdb_MailInHost As String
    ''' <summary>
    ''' Ports are Long values. SystemMst_Get parses the column text with Val, so an empty or NULL
    ''' column gives 0, and text such as "110abc" gives 110.
    ''' </summary>
    Protected _mdb_MailInPort As Long
    Protected _mdb_MailInUser As String
    Protected _mdb_MailInPassword As String

    Protected _mdb_MailOutSubject As String
    Protected _mdb_MailOutBody As String
    Protected _mdb_MailOutAddress As String
    Protected _mdb_MailOutHost As String
    Protected _mdb_MailOutPort As Long
    Protected _mdb_MailOutUser As String
    Protected _mdb_MailOutPassword As String

    Protected _mdb_MailCorrectionSubject As String
    Protected _mdb_MailCorrectionBody As String
    Protected _mdb_MailCorrectionAddress As String
    Protected _mdb_MailCorrectionHost As String
    Protected _mdb_MailCorrectionPort As Long
    Protected _mdb_MailCorrectionUser As String
    Protected _mdb_MailCorrectionPassword As String

    Protected _mdb_MailContactSubject As String
    Protected _mdb_MailContactBody As String
    Protected _mdb_MailContactAddress As String
    Protected _mdb_MailContactHost As String
    Protected _mdb_MailContactPort As Long
    Protected _mdb_MailContactUser As String
    Protected _mdb_MailContactPassword As String

    Protected _mdb_MailRegistSubject As String
    Protected _mdb_MailRegistBody As String
    Protected _mdb_MailRegistAddress As String
    Protected _mdb_MailRegistHost As String
    Protected _mdb_MailRegistPort As Long
    Protected _mdb_MailRegistUser As String
    Protected _mdb_MailRegistPassword As String

    ''' <summary>
    ''' _mdb_Timer2 and _mdb_Timer3 are numeric like the ports and are parsed with Val on read. The
    ''' other fields here, the date fields included, are kept as plain text, so no date format is
    ''' checked before they are written back.
    ''' </summary>
    Protected _mdb_MailAddName As String
    Protected _mdb_Timer2 As Long
    Protected _mdb_Timer3 As Long
    Protected _mdb_LastDay As String
    Protected _mdb_Color As String
    Protected _mdb_CardReader As String
    Protected _mdb_SettingDate As String
    Protected _mdb_RegistrationDate As String

    ''' <summary>
    ''' SystemMst_UpDate always writes these two, even when they are empty. It treats
    ''' _mdb_MailAddName, _mdb_CardReader and _mdb_SettingDate differently and leaves them out when
    ''' empty.
    ''' </summary>
    Protected _mdb_UserCD As String
    Protected _mdb_HDVolNo As String

    '----------------------------------------------------------------------
    'SystemMstテーブルキー項目
    '----------------------------------------------------------------------
    Public Const mdb_SystemMstKey As Integer = 1

#Region "プロパティの宣言"
    ''' <summary>
    ''' Every property in this region only reads or writes its backing field, with no validation or
    ''' conversion. Setting a value changes nothing in the database until SystemMst_UpDate or
    ''' SystemMst_Add runs.
    ''' </summary>
    Public Property mdb_PlnaName() As String  '社名
        Get
            Return _mdb_PlnaName
        End Get
        Set(ByVal Value As String)
            _mdb_PlnaName = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored in the PostNo column. It is written inside quotes as text, so leading zeros and
    ''' hyphens in a postal code survive the round trip.
    ''' </summary>
    Public Property mdb_PostNo() As String  '郵便番号
        Get
            Return _mdb_PostNo
        End Get
        Set(ByVal Value As String)
            _mdb_PostNo = Value
        End Set
    End Property

    Public Property mdb_Address1() As String  '住所１
        Get
            Return _mdb_Address1
        End Get
        Set(ByVal Value As String)
            _mdb_Address1 = Value
        End Set
    End Property

    Public Property mdb_Address2() As String  '住所２
        Get
            Return _mdb_Address2
        End Get
        Set(ByVal Value As String)
            _mdb_Address2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Tel and Fax are text columns, so any separators the caller includes are stored and read back
    ''' unchanged.
    ''' </summary>
    Public Property mdb_Tel() As String  '電話番号
        Get
            Return _mdb_Tel
        End Get
        Set(ByVal Value As String)
            _mdb_Tel = Value
        End Set
    End Property

    Public Property mdb_Fax() As String  'FAX番号
        Get
            Return _mdb_Fax
        End Get
        Set(ByVal Value As String)
            _mdb_Fax = Value
        End Set
    End Property

    ''' <summary>
    ''' The seven In mail settings start here. They are read from and written to the MailIn*
    ''' columns, with the user in MailInUserID and the password in MailInPword.
    ''' </summary>
    Public Property mdb_MailInSubject() As String 'メール設定
        Get
            Return _mdb_MailInSubject
        End Get
        Set(ByVal Value As String)
            _mdb_MailInSubject = Value
        End Set
    End Property
    Public Property mdb_MailInBody() As String
        Get
            Return _mdb_MailInBody
        End Get
        Set(ByVal Value As String)
            _mdb_MailInBody = Value
        End Set
    End Property
    Public Property mdb_MailInAddress() As String
        Get
            Return _mdb_MailInAddress
        End Get
        Set(ByVal Value As String)
            _mdb_MailInAddress = Value
        End Set
    End Property
    Public Property mdb_MailInHost() As String
        Get
            Return _mdb_MailInHost
        End Get
        Set(ByVal Value As String)
            _mdb_MailInHost = Value
        End Set
    End Property
    ''' <summary>
    ''' Written into SQL without quotes as the Long's decimal text. For example, 587 becomes
    ''' MailInPort = 587, and SqlQuote is not applied.
    ''' </summary>
    Public Property mdb_MailInPort() As Long
        Get
            Return _mdb_MailInPort
        End Get
        Set(ByVal Value As Long)
            _mdb_MailInPort = Value
        End Set
    End Property
    Public Property mdb_MailInUser() As String
        Get
            Return _mdb_MailInUser
        End Get
        Set(ByVal Value As String)
            _mdb_MailInUser = Value
        End Set
    End Property
    ''' <summary>
    ''' Goes through SqlQuote like every other text value, so a quote character inside the password
    ''' does not end the SQL literal.
    ''' </summary>
    Public Property mdb_MailInPassword() As String
        Get
            Return _mdb_MailInPassword
        End Get
        Set(ByVal Value As String)
            _mdb_MailInPassword = Value
        End Set
    End Property

    ''' <summary>
    ''' The Out mail settings, mapped to the MailOut* columns. Their user and password are in
    ''' MailOutUserID and MailOutPword.
    ''' </summary>
    Public Property mdb_MailOutSubject() As String
        Get
            Return _mdb_MailOutSubject
        End Get
        Set(ByVal Value As String)
            _mdb_MailOutSubject = Value
        End Set
    End Property
    Public Property mdb_MailOutBody() As String
        Get
            Return _mdb_MailOutBody
        End Get
        Set(ByVal Value As String)
            _mdb_MailOutBody = Value
        End Set
    End Property
    Public Property mdb_MailOutAddress() As String
        Get
            Return _mdb_MailOutAddress
        End Get
        Set(ByVal Value As String)
            _mdb_MailOutAddress = Value
        End Set
    End Property
    Public Property mdb_MailOutHost() As String
        Get
            Return _mdb_MailOutHost
        End Get
        Set(ByVal Value As String)
            _mdb_MailOutHost = Value
        End Set
    End Property
    ''' <summary>
    ''' Written unquoted in both UPDATE and INSERT, as with the other four ports.
    ''' </summary>
    Public Property mdb_MailOutPort() As Long
        Get
            Return _mdb_MailOutPort
        End Get
        Set(ByVal Value As Long)
            _mdb_MailOutPort = Value
        End Set
    End Property
    Public Property mdb_MailOutUser() As String
        Get
            Return _mdb_MailOutUser
        End Get
        Set(ByVal Value As String)
            _mdb_MailOutUser = Value
        End Set
    End Property
    Public Property mdb_MailOutPassword() As String
        Get
            Return _mdb_MailOutPassword
        End Get
        Set(ByVal Value As String)
            _mdb_MailOutPassword = Value
        End Set
    End Property

    ''' <summary>
    ''' The Correction mail settings, mapped to the MailCorrection* columns. Their user and password
    ''' are in MailCorrectionUserID and MailCorrectionPword.
    ''' </summary>
    Public Property mdb_MailCorrectionSubject() As String
        Get
            Return _mdb_MailCorrectionSubject
        End Get
        Set(ByVal Value As String)
            _mdb_MailCorrectionSubject = Value
        End Set
    End Property
    Public Property mdb_MailCorrectionBody() As String
        Get
            Return _mdb_MailCorrectionBody
        End Get
        Set(ByVal Value As String)
            _mdb_MailCorrectionBody = Value
        End Set
    End Property
    Public Property mdb_MailCorrectionAddress() As String
        Get
            Return _mdb_MailCorrectionAddress
        End Get
        Set(ByVal Value As String)
            _mdb_MailCorrectionAddress = Value
        End Set
    End Property
    Public Property mdb_MailCorrectionHost() As String
        Get
            Return _mdb_MailCorrectionHost
        End Get
        Set(ByVal Value As String)
            _mdb_MailCorrectionHost = Value
        End Set
    End Property
    Public Property mdb_MailCorrectionPort() As Long
        Get
            Return _mdb_MailCorrectionPort
        End Get
        Set(ByVal Value As Long)
            _mdb_MailCorrectionPort = Value
        End Set
    End Property
    Public Property mdb_MailCorrectionUser() As String
        Get
            Return _mdb_MailCorrectionUser
        End Get
        Set(ByVal Value As String)
            _mdb_MailCorrectionUser = Value
        End Set
    End Property
    Public Property mdb_MailCorrectionPassword() As String
        Get
            Return _mdb_MailCorrectionPassword
        End Get
        Set(ByVal Value As String)
            _mdb_MailCorrectionPassword = Value
        End Set
    End Property

    ''' <summary>
    ''' The Contact mail settings, mapped to the MailContact* columns. Their user and password are
    ''' in MailContactUserID and MailContactPword.
    ''' </summary>
    Public Property mdb_MailContactSubject() As String
        Get
            Return _mdb_MailContactSubject
        End Get
        Set(ByVal Value As String)
            _mdb_MailContactSubject = Value
        End Set
    End Property
    Public Property mdb_MailContactBody() As String
        Get
            Return _mdb_MailContactBody
        End Get
        Set(ByVal Value As String)
            _mdb_MailContactBody = Value
        End Set
    End Property
    Public Property mdb_MailContactAddress() As String
        Get
            Return _mdb_MailContactAddress
        End Get
        Set(ByVal Value As String)
            _mdb_MailContactAddress = Value
        End Set
    End Property
    Public Property mdb_MailContactHost() As String
        Get
            Return _mdb_MailContactHost
        End Get
        Set(ByVal Value As String)
            _mdb_MailContactHost = Value
        End Set
    End Property
    Public Property mdb_MailContactPort() As Long
        Get
            Return _mdb_MailContactPort
        End Get
        Set(ByVal Value As Long)
            _mdb_MailContactPort = Value
        End Set
    End Property
    Public Property mdb_MailContactUser() As String
        Get
            Return _mdb_MailContactUser
        End Get
        Set(ByVal Value As String)
            _mdb_MailContactUser = Value
        End Set
    End Property
    Public Property mdb_MailContactPassword() As String
        Get
            Return _mdb_MailContactPassword
        End Get
        Set(ByVal Value As String)
            _mdb_MailContactPassword = Value
        End Set
    End Property

    ''' <summary>
    ''' The Regist mail settings, mapped to the MailRegist* columns. Their user and password are in
    ''' MailRegistUserID and MailRegistPword.
    ''' </summary>
    Public Property mdb_MailRegistSubject() As String
        Get
            Return _mdb_MailRegistSubject
        End Get
        Set(ByVal Value As String)
            _mdb_MailRegistSubject = Value
        End Set
    End Property
    Public Property mdb_MailRegistBody() As String
        Get
            Return _mdb_MailRegistBody
        End Get
        Set(ByVal Value As String)
            _mdb_MailRegistBody = Value
        End Set
    End Property
    Public Property mdb_MailRegistAddress() As String
        Get
            Return _mdb_MailRegistAddress
        End Get
        Set(ByVal Value As String)
            _mdb_MailRegistAddress = Value
        End Set
    End Property
    Public Property mdb_MailRegistHost() As String
        Get
            Return _mdb_MailRegistHost
        End Get
        Set(ByVal Value As String)
            _mdb_MailRegistHost = Value
        End Set
    End Property
    Public Property mdb_MailRegistPort() As Long
        Get
            Return _mdb_MailRegistPort
        End Get
        Set(ByVal Value As Long)
            _mdb_MailRegistPort = Value
        End Set
    End Property
    Public Property mdb_MailRegistUser() As String
        Get
            Return _mdb_MailRegistUser
        End Get
        Set(ByVal Value As String)
            _mdb_MailRegistUser = Value
        End Set
    End Property
    Public Property mdb_MailRegistPassword() As String
        Get
            Return _mdb_MailRegistPassword
        End Get
        Set(ByVal Value As String)
            _mdb_MailRegistPassword = Value
        End Set
    End Property

    ''' <summary>
    ''' SystemMst_UpDate adds this column only when the value is non-empty. Clearing it in memory
    ''' therefore leaves the stored MailAddName unchanged on update, though SystemMst_Add still
    ''' inserts it as ''.
    ''' </summary>
    Public Property mdb_MailAddName() As String    '追加名称
        Get
            Return _mdb_MailAddName
        End Get
        Set(ByVal Value As String)
            _mdb_MailAddName = Value
        End Set
    End Property

    ''' <summary>
    ''' Parsed with Val on read, so a NULL or non-numeric Timer2 column loads as 0. Both writers
    ''' append it unquoted.
    ''' </summary>
    Public Property mdb_Timer2() As Long '自動メール配信時間
        Get
            Return _mdb_Timer2
        End Get
        Set(ByVal Value As Long)
            _mdb_Timer2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Handled exactly like mdb_Timer2, but through the Timer3 column.
    ''' </summary>
    Public Property mdb_Timer3() As Long '自動端末再起動時間
        Get
            Return _mdb_Timer3
        End Get
        Set(ByVal Value As Long)
            _mdb_Timer3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept as text. Both writers quote it like any other string, so the format the caller stores
    ''' is written unchanged and read back unchanged.
    ''' </summary>
    Public Property mdb_LastDay() As String '配信日
        Get
            Return _mdb_LastDay
        End Get
        Set(ByVal Value As String)
            _mdb_LastDay = Value
        End Set
    End Property

    Public Property mdb_Color() As String '背景色
        Get
            Return _mdb_Color
        End Get
        Set(ByVal Value As String)
            _mdb_Color = Value
        End Set
    End Property

    ''' <summary>
    ''' Like mdb_MailAddName, it is skipped by SystemMst_UpDate when empty but always included by
    ''' SystemMst_Add.
    ''' </summary>
    Public Property mdb_CardReader() As String 'カードリーダータイプ
        Get
            Return _mdb_CardReader
        End Get
        Set(ByVal Value As String)
            _mdb_CardReader = Value
        End Set
    End Property

    ''' <summary>
    ''' SystemMst_UpDate writes SettingDate only when this is non-empty, so an empty value keeps the
    ''' date already in the table.
    ''' </summary>
    Public Property mdb_SettingDate() As String        '初期設定日
        Get
            Return _mdb_SettingDate
        End Get
        Set(ByVal Value As String)
            _mdb_SettingDate = Value
        End Set
    End Property

    ''' <summary>
    ''' SystemMst_UpDate writes RegistrationDate with no emptiness check, so an empty value replaces
    ''' the stored date with ''.
    ''' </summary>
    Public Property mdb_RegistrationDate() As String        '登録日
        Get
            Return _mdb_RegistrationDate
        End Get
        Set(ByVal Value As String)
            _mdb_RegistrationDate = Value
        End Set
    End Property


    ''' <summary>
    ''' Always written by both SystemMst_UpDate and SystemMst_Add, even when empty.
    ''' </summary>
    Public Property mdb_UserCD() As String    'サーバーサイドユーザーコード
        Get
            Return _mdb_UserCD
        End Get
        Set(ByVal Value As String)
            _mdb_UserCD = Value
        End Set
    End Property
    ''' <summary>
    ''' Like mdb_UserCD, it is always written by both writers.
    ''' </summary>
    Public Property mdb_HDVolNo() As String    'ハードディスク情報
        Get
            Return _mdb_HDVolNo
        End Get
        Set(ByVal Value As String)
            _mdb_HDVolNo = Value
        End Set
    End Property
#End Region

#Region "Init"
    '----------------------------------------------------------------------
    '機能：初期化処理
    '引数：なし
    '戻値：なし
    '----------------------------------------------------------------------
    Public Sub Mdb_Init()
        ' Resets the properties in memory only; the table row is untouched until a writer runs.
        ' The text fields become empty and the ports and timers become 0, so a SystemMst_Add
        ' afterwards inserts defined values for anything the caller does not set.
        mdb_PlnaName = ""

        mdb_PostNo = ""
        mdb_Address1 = ""
        mdb_Address2 = ""
        mdb_Tel = ""
        mdb_Fax = ""

        mdb_MailInSubject = ""
        mdb_MailInBody = ""
        mdb_MailInAddress = ""
        mdb_MailInHost = ""
        ' Resetting the ports to 0 means an INSERT after Init writes 0 rather than a port left
        ' over from an earlier SystemMst_Get.
        mdb_MailInPort = 0
        mdb_MailInUser = ""
        mdb_MailInPassword = ""

        mdb_MailOutSubject = ""
        mdb_MailOutBody = ""
        mdb_MailOutAddress = ""
        mdb_MailOutHost = ""
        mdb_MailOutPort = 0
        mdb_MailOutUser = ""
        mdb_MailOutPassword = ""

        mdb_MailCorrectionSubject = ""
        mdb_MailCorrectionBody = ""
        mdb_MailCorrectionAddress = ""
        mdb_MailCorrectionHost = ""
        mdb_MailCorrectionPort = 0
        mdb_MailCorrectionUser = ""
        mdb_MailCorrectionPassword = ""

        mdb_MailContactSubject = ""
        mdb_MailContactBody = ""
        mdb_MailContactAddress = ""
        mdb_MailContactHost = ""
        mdb_MailContactPort = 0
        mdb_MailContactUser = ""
        mdb_MailContactPassword = ""

        mdb_MailRegistSubject = ""
        mdb_MailRegistBody = ""
        mdb_MailRegistAddress = ""
        mdb_MailRegistHost = ""
        mdb_MailRegistPort = 0
        mdb_MailRegistUser = ""
        mdb_MailRegistPassword = ""

        mdb_MailAddName = 0
        ' Timers are appended unquoted by both SQL builders, so they must stay numeric, and 0 is
        ' the neutral value used here.
        mdb_Timer2 = 0
        mdb_Timer3 = 0
        mdb_LastDay = ""
        mdb_Color = ""
        mdb_CardReader = 0
        mdb_SettingDate = ""
        mdb_RegistrationDate = ""
        ' SystemMst_UpDate writes UserCD and HDVolNo unconditionally, so an update straight after
        ' Init stores empty strings in both columns.
        mdb_UserCD = ""
        mdb_HDVolNo = ""

    End Sub
#End Region

#Region "SQL文字列"
    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal; for example, it's
    ''' becomes it''s and the literal reads 'it''s'. Nothing else is changed, and callers add the
    ''' surrounding quotes themselves. A Nothing value still ends up as the literal '' once
    ''' concatenated, because &amp; treats Nothing as an empty string.
    ''' </summary>
    Private Function SqlQuote(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function
#End Region

#Region "システム情報を得る"
    ''' <summary>
    ''' Loads the properties from the first row that SELECT * FROM SystemMst returns, with no filter
    ''' on cd. It returns True whenever the query runs, even if the table is empty. Text columns are
    ''' converted with ToString, and numeric columns go through Val.
    ''' </summary>
    Public Function SystemMst_Get() As Boolean
        Dim cn As SqlCeConnection = New SqlCeConnection()
        Dim dr As SqlCeDataReader
        Dim cm As SqlCeCommand
        Dim Ret As Boolean = True


        Try

            ' The connection string comes from cstOleDB. If Open fails, control moves to the Catch
            ' and the method returns False with every property unchanged.
            cn.ConnectionString = cstOleDB
            cn.Open()

            cm = cn.CreateCommand
            cm.CommandText = "SELECT * FROM SystemMst"
            dr = cm.ExecuteReader()
            cm.Dispose()

            ' Only the first row is read, and any further rows are ignored. If the table is empty,
            ' only mdb_PlnaName is cleared and every other property keeps what it held before, so
            ' call Mdb_Init first when stale values matter.
            If dr.Read = True Then

                ' Each column is looked up by name. A name missing from the table throws, which
                ' sends control to the Catch after the properties read so far have already been
                ' overwritten.
                mdb_PlnaName = dr("PlnaName").ToString
                mdb_PostNo = dr("PostNo").ToString
                mdb_Address1 = dr("Address1").ToString
                mdb_Address2 = dr("Address2").ToString
                mdb_Tel = dr("Tel").ToString
                mdb_Fax = dr("Fax").ToString

                mdb_MailInSubject = dr("MailInSubject").ToString
                mdb_MailInBody = dr("MailInBody").ToString
                mdb_MailInAddress = dr("MailInAddress").ToString
                mdb_MailInHost = dr("MailInHost").ToString
                ' Val turns the column text into a number: "110" gives 110, and the empty string
                ' from a NULL gives 0.
                mdb_MailInPort = Val(dr("MailInPort").ToString)
                ' The User property is read from the UserID column and the Password property from
                ' the Pword column. The same pattern repeats for all five mail groups.
                mdb_MailInUser = dr("MailInUserID").ToString
                mdb_MailInPassword = dr("MailInPword").ToString

                mdb_MailOutSubject = dr("MailOutSubject").ToString
                mdb_MailOutBody = dr("MailOutBody").ToString
                mdb_MailOutAddress = dr("MailOutAddress").ToString
                mdb_MailOutHost = dr("MailOutHost").ToString
                mdb_MailOutPort = Val(dr("MailOutPort").ToString)
                mdb_MailOutUser = dr("MailOutUserID").ToString
                mdb_MailOutPassword = dr("MailOutPword").ToString

                mdb_MailCorrectionSubject = dr("MailCorrectionSubject").ToString
                mdb_MailCorrectionBody = dr("MailCorrectionBody").ToString
                mdb_MailCorrectionAddress = dr("MailCorrectionAddress").ToString
                mdb_MailCorrectionHost = dr("MailCorrectionHost").ToString
                mdb_MailCorrectionPort = Val(dr("MailCorrectionPort").ToString)
                mdb_MailCorrectionUser = dr("MailCorrectionUserID").ToString
                mdb_MailCorrectionPassword = dr("MailCorrectionPword").ToString

                mdb_MailContactSubject = dr("MailContactSubject").ToString
                mdb_MailContactBody = dr("MailContactBody").ToString
                mdb_MailContactAddress = dr("MailContactAddress").ToString
                mdb_MailContactHost = dr("MailContactHost").ToString
                mdb_MailContactPort = Val(dr("MailContactPort").ToString)
                mdb_MailContactUser = dr("MailContactUserID").ToString
                mdb_MailContactPassword = dr("MailContactPword").ToString

                mdb_MailRegistSubject = dr("MailRegistSubject").ToString
                mdb_MailRegistBody = dr("MailRegistBody").ToString
                mdb_MailRegistAddress = dr("MailRegistAddress").ToString
                mdb_MailRegistHost = dr("MailRegistHost").ToString
                mdb_MailRegistPort = Val(dr("MailRegistPort").ToString)
                mdb_MailRegistUser = dr("MailRegistUserID").ToString
                mdb_MailRegistPassword = dr("MailRegistPword").ToString

                mdb_MailAddName = dr("MailAddName").ToString
                ' The timers use Val like the ports, so a NULL Timer2 or Timer3 loads as 0 rather
                ' than failing.
                mdb_Timer2 = Val(dr("Timer2").ToString)
                mdb_Timer3 = Val(dr("Timer3").ToString)
                mdb_LastDay = dr("LastDay").ToString
                mdb_Color = dr("Color").ToString
                mdb_CardReader = dr("CardReader").ToString
                mdb_SettingDate = dr("SettingDate").ToString
                mdb_RegistrationDate = dr("RegistrationDate").ToString
                ' UserCD and HDVolNo are read as text like the other non-numeric columns, and a
                ' NULL becomes "".
                mdb_UserCD = dr("UserCD").ToString
                mdb_HDVolNo = dr("HDVolNo").ToString

            Else


                ' An empty mdb_PlnaName is the only trace of a missing row, because Ret stays True
                ' on this path.
                mdb_PlnaName = ""
            End If

        Catch ex As Exception
            ' ErrorToString gives the message of the Err object, which VB sets from the exception
            ' caught here. MsgBox shows a modal box, so the method does not return until the user
            ' closes it.
            MsgBox("システム情報読み込みエラー　" & vbCrLf & vbCrLf & ErrorToString(), MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
            Ret = False
        Finally
            ' Runs on success and on failure, so the connection opened above is closed before the
            ' result is returned.
            cn.Close()
            cn.Dispose()
        End Try


        Return Ret
    End Function

#End Region

#Region "システム情報を更新する"
    ''' <summary>
    ''' Writes the properties back to the row whose cd is mdb_SystemMstKey in one UPDATE statement
    ''' built as text. Text values go through SqlQuote inside single quotes, and numbers are
    ''' appended unquoted. If no row has that cd, the statement matches nothing and the method still
    ''' returns True.
    ''' </summary>
    Public Function SystemMst_UpDate() As Boolean
        Dim cn As New SqlCeConnection()
        Dim dr As SqlCeDataReader
        Dim cm As SqlCeCommand
        Dim sqlSendStringBuilder As String
        Dim Ret As Boolean = True

        Try
            sqlSendStringBuilder = "UPDATE SystemMst SET "
            ' The SET list starts with cd set to the key, which only restates the value the WHERE
            ' clause matches. Every later column can then be added with a leading comma.
            sqlSendStringBuilder += "cd = " & mdb_SystemMstKey

            ' Each text column follows this pattern: a non-empty value is quoted with SqlQuote,
            ' and an empty or Nothing value is written as ''. With mdb_PlnaName set to it's, this
            ' appends , PlnaName = 'it''s'.
            If Not String.IsNullOrEmpty(mdb_PlnaName) Then
                sqlSendStringBuilder += ", PlnaName = '" & SqlQuote(mdb_PlnaName) & "'"
            Else
                sqlSendStringBuilder += ", PlnaName = ''"
            End If


            If Not String.IsNullOrEmpty(mdb_PostNo) Then
                sqlSendStringBuilder += ", PostNo = '" & SqlQuote(mdb_PostNo) & "'"
            Else
                sqlSendStringBuilder += ", PostNo = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_Address1) Then
                sqlSendStringBuilder += ", Address1 = '" & SqlQuote(mdb_Address1) & "'"
            Else
                sqlSendStringBuilder += ", Address1 = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_Address2) Then
                sqlSendStringBuilder += ", Address2 = '" & SqlQuote(mdb_Address2) & "'"
            Else
                sqlSendStringBuilder += ", Address2 = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_Tel) Then
                sqlSendStringBuilder += ", Tel = '" & SqlQuote(mdb_Tel) & "'"
            Else
                sqlSendStringBuilder += ", Tel = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_Fax) Then
                sqlSendStringBuilder += ", Fax = '" & SqlQuote(mdb_Fax) & "'"
            Else
                sqlSendStringBuilder += ", Fax = ''"
            End If


            ' The In mail columns start here, in the same order as the properties. The user and
            ' password go to MailInUserID and MailInPword.
            If Not String.IsNullOrEmpty(mdb_MailInSubject) Then
                sqlSendStringBuilder += ", MailInSubject = '" & SqlQuote(mdb_MailInSubject) & "'"
            Else
                sqlSendStringBuilder += ", MailInSubject = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailInBody) Then
                sqlSendStringBuilder += ", MailInBody = '" & SqlQuote(mdb_MailInBody) & "'"
            Else
                sqlSendStringBuilder += ", MailInBody = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailInAddress) Then
                sqlSendStringBuilder += ", MailInAddress = '" & SqlQuote(mdb_MailInAddress) & "'"
            Else
                sqlSendStringBuilder += ", MailInAddress = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailInHost) Then
                sqlSendStringBuilder += ", MailInHost = '" & SqlQuote(mdb_MailInHost) & "'"
            Else
                sqlSendStringBuilder += ", MailInHost = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailInPort) Then
                ' Numeric columns are appended without quotes as the Long's decimal text; for
                ' example, port 995 gives , MailInPort = 995.
                sqlSendStringBuilder += ", MailInPort = " & mdb_MailInPort
            Else
                sqlSendStringBuilder += ", MailInPort = 0"
            End If

            If Not String.IsNullOrEmpty(mdb_MailInUser) Then
                sqlSendStringBuilder += ", MailInUserID = '" & SqlQuote(mdb_MailInUser) & "'"
            Else
                sqlSendStringBuilder += ", MailInUserID = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailInPassword) Then
                sqlSendStringBuilder += ", MailInPword = '" & SqlQuote(mdb_MailInPassword) & "'"
            Else
                sqlSendStringBuilder += ", MailInPword = ''"
            End If


            ' The Out, Correction, Contact and Regist groups below repeat the In pattern column
            ' for column.
            If Not String.IsNullOrEmpty(mdb_MailOutSubject) Then
                sqlSendStringBuilder += ", MailOutSubject = '" & SqlQuote(mdb_MailOutSubject) & "'"
            Else
                sqlSendStringBuilder += ", MailOutSubject = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailOutBody) Then
                sqlSendStringBuilder += ", MailOutBody = '" & SqlQuote(mdb_MailOutBody) & "'"
            Else
                sqlSendStringBuilder += ", MailOutBody = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailOutAddress) Then
                sqlSendStringBuilder += ", MailOutAddress = '" & SqlQuote(mdb_MailOutAddress) & "'"
            Else
                sqlSendStringBuilder += ", MailOutAddress = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailOutHost) Then
                sqlSendStringBuilder += ", MailOutHost = '" & SqlQuote(mdb_MailOutHost) & "'"
            Else
                sqlSendStringBuilder += ", MailOutHost = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailOutPort) Then
                sqlSendStringBuilder += ", MailOutPort = " & mdb_MailOutPort
            Else
                sqlSendStringBuilder += ", MailOutPort = 0"
            End If

            If Not String.IsNullOrEmpty(mdb_MailOutUser) Then
                sqlSendStringBuilder += ", MailOutUserID = '" & SqlQuote(mdb_MailOutUser) & "'"
            Else
                sqlSendStringBuilder += ", MailOutUserID = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailOutPassword) Then
                sqlSendStringBuilder += ", MailOutPword = '" & SqlQuote(mdb_MailOutPassword) & "'"
            Else
                sqlSendStringBuilder += ", MailOutPword = ''"
            End If


            If Not String.IsNullOrEmpty(mdb_MailCorrectionSubject) Then
                sqlSendStringBuilder += ", MailCorrectionSubject = '" & SqlQuote(mdb_MailCorrectionSubject) & "'"
            Else
                sqlSendStringBuilder += ", MailCorrectionSubject = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailCorrectionBody) Then
                sqlSendStringBuilder += ", MailCorrectionBody = '" & SqlQuote(mdb_MailCorrectionBody) & "'"
            Else
                sqlSendStringBuilder += ", MailCorrectionBody = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailCorrectionAddress) Then
                sqlSendStringBuilder += ", MailCorrectionAddress = '" & SqlQuote(mdb_MailCorrectionAddress) & "'"
            Else
                sqlSendStringBuilder += ", MailCorrectionAddress = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailCorrectionHost) Then
                sqlSendStringBuilder += ", MailCorrectionHost = '" & SqlQuote(mdb_MailCorrectionHost) & "'"
            Else
                sqlSendStringBuilder += ", MailCorrectionHost = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailCorrectionPort) Then
                sqlSendStringBuilder += ", MailCorrectionPort = " & mdb_MailCorrectionPort
            Else
                sqlSendStringBuilder += ", MailCorrectionPort = 0"
            End If

            If Not String.IsNullOrEmpty(mdb_MailCorrectionUser) Then
                sqlSendStringBuilder += ", MailCorrectionUserID = '" & SqlQuote(mdb_MailCorrectionUser) & "'"
            Else
                sqlSendStringBuilder += ", MailCorrectionUserID = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailCorrectionPassword) Then
                sqlSendStringBuilder += ", MailCorrectionPword = '" & SqlQuote(mdb_MailCorrectionPassword) & "'"
            Else
                sqlSendStringBuilder += ", MailCorrectionPword = ''"
            End If


            If Not String.IsNullOrEmpty(mdb_MailContactSubject) Then
                sqlSendStringBuilder += ", MailContactSubject = '" & SqlQuote(mdb_MailContactSubject) & "'"
            Else
                sqlSendStringBuilder += ", MailContactSubject = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailContactBody) Then
                sqlSendStringBuilder += ", MailContactBody = '" & SqlQuote(mdb_MailContactBody) & "'"
            Else
                sqlSendStringBuilder += ", MailContactBody = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailContactAddress) Then
                sqlSendStringBuilder += ", MailContactAddress = '" & SqlQuote(mdb_MailContactAddress) & "'"
            Else
                sqlSendStringBuilder += ", MailContactAddress = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailContactHost) Then
                sqlSendStringBuilder += ", MailContactHost = '" & SqlQuote(mdb_MailContactHost) & "'"
            Else
                sqlSendStringBuilder += ", MailContactHost = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailContactPort) Then
                sqlSendStringBuilder += ", MailContactPort = " & mdb_MailContactPort
            Else
                sqlSendStringBuilder += ", MailContactPort = 0"
            End If

            If Not String.IsNullOrEmpty(mdb_MailContactUser) Then
                sqlSendStringBuilder += ", MailContactUserID = '" & SqlQuote(mdb_MailContactUser) & "'"
            Else
                sqlSendStringBuilder += ", MailContactUserID = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailContactPassword) Then
                sqlSendStringBuilder += ", MailContactPword = '" & SqlQuote(mdb_MailContactPassword) & "'"
            Else
                sqlSendStringBuilder += ", MailContactPword = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailRegistSubject) Then
                sqlSendStringBuilder += ", MailRegistSubject = '" & SqlQuote(mdb_MailRegistSubject) & "'"
            Else
                sqlSendStringBuilder += ", MailRegistSubject = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailRegistBody) Then
                sqlSendStringBuilder += ", MailRegistBody = '" & SqlQuote(mdb_MailRegistBody) & "'"
            Else
                sqlSendStringBuilder += ", MailRegistBody = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailRegistAddress) Then
                sqlSendStringBuilder += ", MailRegistAddress = '" & SqlQuote(mdb_MailRegistAddress) & "'"
            Else
                sqlSendStringBuilder += ", MailRegistAddress = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailRegistHost) Then
                sqlSendStringBuilder += ", MailRegistHost = '" & SqlQuote(mdb_MailRegistHost) & "'"
            Else
                sqlSendStringBuilder += ", MailRegistHost = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailRegistPort) Then
                sqlSendStringBuilder += ", MailRegistPort = " & mdb_MailRegistPort
            Else
                sqlSendStringBuilder += ", MailRegistPort = 0"
            End If

            If Not String.IsNullOrEmpty(mdb_MailRegistUser) Then
                sqlSendStringBuilder += ", MailRegistUserID = '" & SqlQuote(mdb_MailRegistUser) & "'"
            Else
                sqlSendStringBuilder += ", MailRegistUserID = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_MailRegistPassword) Then
                sqlSendStringBuilder += ", MailRegistPword = '" & SqlQuote(mdb_MailRegistPassword) & "'"
            Else
                sqlSendStringBuilder += ", MailRegistPword = ''"
            End If

            ' Unlike the columns above, MailAddName has no else branch. When the value is empty,
            ' the column is left out of the SET list and keeps its stored value.
            If Not String.IsNullOrEmpty(mdb_MailAddName) Then
                sqlSendStringBuilder += ", MailAddName = '" & SqlQuote(mdb_MailAddName) & "'"
            End If

            If Not String.IsNullOrEmpty(mdb_Timer2) Then
                ' Written unquoted like the ports; for example, 30 gives , Timer2 = 30.
                sqlSendStringBuilder += ", Timer2 = " & mdb_Timer2
            Else
                sqlSendStringBuilder += ", Timer2 = 0"
            End If

            If Not String.IsNullOrEmpty(mdb_Timer3) Then
                sqlSendStringBuilder += ", Timer3 = " & mdb_Timer3
            Else
                sqlSendStringBuilder += ", Timer3 = 0"
            End If


            If Not String.IsNullOrEmpty(mdb_LastDay) Then
                sqlSendStringBuilder += ", LastDay = '" & SqlQuote(mdb_LastDay) & "'"
            Else
                sqlSendStringBuilder += ", LastDay = ''"
            End If

            If Not String.IsNullOrEmpty(mdb_Color) Then
                sqlSendStringBuilder += ", Color = '" & SqlQuote(mdb_Color) & "'"
            Else
                sqlSendStringBuilder += ", Color = ''"
            End If

            ' CardReader follows the MailAddName rule: it is written only when non-empty and
            ' otherwise left as stored.
            If Not String.IsNullOrEmpty(mdb_CardReader) Then
                sqlSendStringBuilder += ", CardReader = '" & SqlQuote(mdb_CardReader) & "'"
            End If

            ' Written with no emptiness check, so an empty mdb_RegistrationDate replaces the
            ' stored date with ''.
            sqlSendStringBuilder += ", RegistrationDate = '" & SqlQuote(mdb_RegistrationDate) & "'"

            ' SettingDate follows the MailAddName rule and is omitted when empty.
            If Not String.IsNullOrEmpty(mdb_SettingDate) Then
                sqlSendStringBuilder += ", SettingDate = '" & SqlQuote(mdb_SettingDate) & "'"
            End If


            'サーバーバッチ用ユーザーコード
            sqlSendStringBuilder += ", HDVolNo = '" & SqlQuote(mdb_HDVolNo) & "'"
            ' Both this line and the one above run unconditionally, so whatever these two
            ' properties hold replaces the stored values.
            sqlSendStringBuilder += ", UserCD = '" & SqlQuote(mdb_UserCD) & "'"
            ' The WHERE clause limits the update to the key row; without it, every row in
            ' SystemMst would receive these values.
            sqlSendStringBuilder += " WHERE cd = " & mdb_SystemMstKey

            ' The connection is opened only after the whole statement is built, so a failure while
            ' concatenating never touches the database.
            cn.ConnectionString = cstOleDB
            cn.Open()
            cm = cn.CreateCommand
            cm.CommandText = sqlSendStringBuilder
            dr = cm.ExecuteReader()
            cm.Dispose()

            ' The connection is closed here and again in Finally. The Finally call covers the path
            ' where Open or ExecuteReader throws before this point.
            cn.Close()
            cn.Dispose()


        Catch ex As Exception
            ' Any failure, such as a column name the table lacks or a value the column rejects, is
            ' shown in this box and turns into a False return.
            MsgBox("システム情報更新エラー　" & vbCrLf & vbCrLf & ErrorToString(), MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
            Ret = False
        Finally
            cn.Close()
            cn.Dispose()
        End Try

        Return Ret
    End Function
#End Region

#Region "システム情報を追加する"
    ''' <summary>
    ''' Inserts one new row from the current property values, with cd set to mdb_SystemMstKey so
    ''' that SystemMst_UpDate later targets the same row. Unlike SystemMst_UpDate, every column is
    ''' written with no emptiness checks. All text values are quoted through SqlQuote, so empty ones
    ''' become '', while ports and timers are written as unquoted numbers.
    ''' </summary>
    Public Function SystemMst_Add() As Boolean
        Dim cn As New SqlCeConnection()
        Dim dr As SqlCeDataReader
        Dim cm As SqlCeCommand
        Dim Ret As Boolean = True

        Try

            ' The connection is opened before the statement is built. If Open fails, the INSERT is
            ' never attempted and the method returns False.
            cn.ConnectionString = cstOleDB
            cn.Open()
            cm = cn.CreateCommand
            ' The column list and the VALUES list must stay in the same order, 52 entries each and
            ' ending with cd, so adding a column means inserting it at the matching position in
            ' both. For example, with host mail.example.com, port 110 and user u1, the In part of
            ' VALUES reads 'mail.example.com', 110, 'u1'.
            cm.CommandText = "INSERT INTO SystemMst" _
                            & "(PlnaName, PostNo, Address1, Address2, Tel, Fax, " _
                            & " MailInSubject, MailInBody, MailInAddress ," _
                            & " MailInHost, MailInPort, MailInUserID, MailInPword, " _
                            & " MailOutSubject, MailOutBody, MailOutAddress, " _
                            & " MailOutHost, MailOutPort, MailOutUserID, MailOutPword, " _
                            & " MailCorrectionSubject, MailCorrectionBody, MailCorrectionAddress, " _
                            & " MailCorrectionHost, MailCorrectionPort, MailCorrectionUserID, MailCorrectionPword, " _
                            & " MailContactSubject, MailContactBody, MailContactAddress, " _
                            & " MailContactHost, MailContactPort, MailContactUserID, MailContactPword, " _
                            & " MailRegistSubject, MailRegistBody, MailRegistAddress, " _
                            & " MailRegistHost, MailRegistPort, MailRegistUserID, MailRegistPword, " _
                            & " MailAddName, Timer2, Timer3, LastDay, Color, CardReader, SettingDate, RegistrationDate, UserCD, HDVolNo, cd) " _
                            & "VALUES('" & SqlQuote(mdb_PlnaName) & "', '" & SqlQuote(mdb_PostNo) & "', '" & SqlQuote(mdb_Address1) & "', '" & SqlQuote(mdb_Address2) & "', '" & SqlQuote(mdb_Tel) & "', '" & SqlQuote(mdb_Fax) & "', " _
                            & "'" & SqlQuote(mdb_MailInSubject) & "', '" & SqlQuote(mdb_MailInBody) & "', '" & SqlQuote(mdb_MailInAddress) & "', " _
                            & "'" & SqlQuote(mdb_MailInHost) & "', " & mdb_MailInPort & ", '" & SqlQuote(mdb_MailInUser) & "', '" & SqlQuote(mdb_MailInPassword) & "', " _
                            & "'" & SqlQuote(mdb_MailOutSubject) & "', '" & SqlQuote(mdb_MailOutBody) & "', '" & SqlQuote(mdb_MailOutAddress) & "', " _
                            & "'" & SqlQuote(mdb_MailOutHost) & "', " & mdb_MailOutPort & ", '" & SqlQuote(mdb_MailOutUser) & "', '" & SqlQuote(mdb_MailOutPassword) & "', " _
                            & "'" & SqlQuote(mdb_MailCorrectionSubject) & "', '" & SqlQuote(mdb_MailCorrectionBody) & "', '" & SqlQuote(mdb_MailCorrectionAddress) & "', " _
                            & "'" & SqlQuote(mdb_MailCorrectionHost) & "', " & mdb_MailCorrectionPort & ", '" & SqlQuote(mdb_MailCorrectionUser) & "', '" & SqlQuote(mdb_MailCorrectionPassword) & "', " _
                            & "'" & SqlQuote(mdb_MailContactSubject) & "', '" & SqlQuote(mdb_MailContactBody) & "', '" & SqlQuote(mdb_MailContactAddress) & "', " _
                            & "'" & SqlQuote(mdb_MailContactHost) & "', " & mdb_MailContactPort & ", '" & SqlQuote(mdb_MailContactUser) & "', '" & SqlQuote(mdb_MailContactPassword) & "', " _
                            & "'" & SqlQuote(mdb_MailRegistSubject) & "', '" & SqlQuote(mdb_MailRegistBody) & "', '" & SqlQuote(mdb_MailRegistAddress) & "', " _
                            & "'" & SqlQuote(mdb_MailRegistHost) & "', " & mdb_MailRegistPort & ", '" & SqlQuote(mdb_MailRegistUser) & "', '" & SqlQuote(mdb_MailRegistPassword) & "', " _
                            & "'" & SqlQuote(mdb_MailAddName) & "', " & mdb_Timer2 & ", " & mdb_Timer3 & ", '" & SqlQuote(mdb_LastDay) & "', '" & SqlQuote(mdb_Color) & "', '" & SqlQuote(mdb_CardReader) & "', '" & SqlQuote(mdb_SettingDate) & "', '" & SqlQuote(mdb_RegistrationDate) & "', '" & SqlQuote(mdb_UserCD) & "', '" & SqlQuote(mdb_HDVolNo) & "', " & mdb_SystemMstKey & ")"

            dr = cm.ExecuteReader()
            cm.Dispose()
            cn.Close()
            cn.Dispose()

        Catch ex As Exception
            ' Any failure, whether in the open, a mismatched column or a rejected value, is shown
            ' in a message box and turns into a False return.
            MsgBox("システム情報追加エラー　" & vbCrLf & vbCrLf & ErrorToString(), MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
            Ret = False
        Finally
            ' Closing in Finally also covers a failure in Open or ExecuteReader, where the close
            ' in the Try block was never reached.
            cn.Close()
            cn.Dispose()
        End Try

        Return Ret
    End Function
#End Region

End Class
