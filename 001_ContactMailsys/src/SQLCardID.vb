' Reads and writes single rows of the CardIff table in a SQL Server Compact database, using public
' properties that mirror its columns. The lookup methods first call Mdb_Init to blank every
' property, then copy the first matching row into them. The update and add methods build their SQL
' from whatever the properties hold at call time, so the caller must fill them first. Each
' database method opens its own connection from cstOleDB and closes it before returning, except
' CardIDNext_Read, which hands an open reader to the caller. Errors are caught, shown in a message
' box, and reported as a False, zero or Nothing result rather than thrown.
Imports System.Data.SqlServerCe

Public Class SQLCardID
   Dim svConnectionString As String
   Dim iniRead As InitialProcedure = New InitialProcedure

   ''' <summary>
   ''' These backing fields hold one CardIff row. After a lookup, each holds the value of the column
   ''' with the same name. CardID_UpDate and CardID_Add later write them back into the table.
   ''' </summary>
   Protected _mdb_CardID As String                 'CardID
   Protected _mdb_CardNo As String                 'カードNo
   Protected _mdb_Name As String                   '名称
   Protected _mdb_Mail1 As String                  'メールアドレス１
   Protected _mdb_Mail2 As String                  'メールアドレス２
   Protected _mdb_Mail3 As String                  'メールアドレス３
   Protected _mdb_Mail4 As String                  'メールアドレス４
   Protected _mdb_Mail5 As String                  'メールアドレス５
   Protected _mdb_Mail6 As String                  'メールアドレス６
   Protected _mdb_InRoom As String                 '入室メッセージ
   Protected _mdb_OutRoom As String                '退室メッセージ
   ''' <summary>
   ''' The mail-send flags are stored as text, not Boolean. Lookups copy each column's ToString, and
   ''' the writer methods put them into the SQL as quoted string literals.
   ''' </summary>
   Protected _mdb_InOutMailSend1 As String         '入退室メール送信１
   Protected _mdb_InOutMailSend2 As String         '入退室メール送信２
   Protected _mdb_InOutMailSend3 As String         '入退室メール送信３
   Protected _mdb_InOutMailSend4 As String         '入退室メール送信４
   Protected _mdb_InOutMailSend5 As String         '入退室メール送信５
   Protected _mdb_InOutMailSend6 As String         '入退室メール送信６
   Protected _mdb_NoticeMailSend1 As String        'お知らせメール送信１ 
   Protected _mdb_NoticeMailSend2 As String        'お知らせメール送信２
   Protected _mdb_NoticeMailSend3 As String        'お知らせメール送信３
   Protected _mdb_NoticeMailSend4 As String        'お知らせメール送信４
   Protected _mdb_NoticeMailSend5 As String        'お知らせメール送信５ 
   Protected _mdb_NoticeMailSend6 As String        'お知らせメール送信６
   ''' <summary>
   ''' The coordinates are Long. Lookups parse them with Val, and the writer methods put them into
   ''' the SQL unquoted, as their decimal text.
   ''' </summary>
   Protected _mdb_LocationX As Long                'X座標
   Protected _mdb_LocationY As Long                'Y座標
   '
   Protected _dim_RecCnt As Integer                'データ数

   ''' <summary>
   ''' Each property stores and returns its field unchanged and does no checking. Quoting for SQL
   ''' happens only in the methods that build statements.
   ''' </summary>
   Public Property mdb_CardID() As String
       Get
           mdb_CardID = _mdb_CardID
       End Get
       Set(ByVal value As String)
           _mdb_CardID = value
       End Set
   End Property
   Public Property mdb_CardNo() As String
       Get
           mdb_CardNo = _mdb_CardNo
       End Get
       Set(ByVal value As String)
           _mdb_CardNo = value
       End Set
   End Property

   Public Property mdb_Name() As String
       Get
           mdb_Name = _mdb_Name
       End Get
       Set(ByVal value As String)
           _mdb_Name = value
       End Set
   End Property
   Public Property mdb_Mail1() As String
       Get
           mdb_Mail1 = _mdb_Mail1
       End Get
       Set(ByVal value As String)
           _mdb_Mail1 = value
       End Set
   End Property
   Public Property mdb_Mail2() As String
       Get
           mdb_Mail2 = _mdb_Mail2
       End Get
       Set(ByVal value As String)
           _mdb_Mail2 = value
       End Set
   End Property
   Public Property mdb_Mail3() As String
       Get
           mdb_Mail3 = _mdb_Mail3
       End Get
       Set(ByVal value As String)
           _mdb_Mail3 = value
       End Set
   End Property
   Public Property mdb_Mail4() As String
       Get
           mdb_Mail4 = _mdb_Mail4
       End Get
       Set(ByVal value As String)
           _mdb_Mail4 = value
       End Set
   End Property
   Public Property mdb_Mail5() As String
       Get
           mdb_Mail5 = _mdb_Mail5
       End Get
       Set(ByVal value As String)
           _mdb_Mail5 = value
       End Set
   End Property
   Public Property mdb_Mail6() As String
       Get
           mdb_Mail6 = _mdb_Mail6
       End Get
       Set(ByVal value As String)
           _mdb_Mail6 = value
       End Set
   End Property
   Public Property mdb_InRoom() As String
       Get
           mdb_InRoom = _mdb_InRoom
       End Get
       Set(ByVal value As String)
           _mdb_InRoom = value
       End Set
   End Property
   Public Property mdb_OutRoom() As String
       Get
           mdb_OutRoom = _mdb_OutRoom
       End Get
       Set(ByVal value As String)
           _mdb_OutRoom = value
       End Set
   End Property
   Public Property mdb_InOutMailSend1() As String
       Get
           mdb_InOutMailSend1 = _mdb_InOutMailSend1
       End Get
       Set(ByVal value As String)
           _mdb_InOutMailSend1 = value
       End Set
   End Property
   Public Property mdb_InOutMailSend2() As String
       Get
           mdb_InOutMailSend2 = _mdb_InOutMailSend2
       End Get
       Set(ByVal value As String)
           _mdb_InOutMailSend2 = value
       End Set
   End Property
   Public Property mdb_InOutMailSend3() As String
       Get
           mdb_InOutMailSend3 = _mdb_InOutMailSend3
       End Get
       Set(ByVal value As String)
           _mdb_InOutMailSend3 = value
       End Set
   End Property
   Public Property mdb_InOutMailSend4() As String
       Get
           mdb_InOutMailSend4 = _mdb_InOutMailSend4
       End Get
       Set(ByVal value As String)
           _mdb_InOutMailSend4 = value
       End Set
   End Property
   Public Property mdb_InOutMailSend5() As String
       Get
           mdb_InOutMailSend5 = _mdb_InOutMailSend5
       End Get
       Set(ByVal value As String)
           _mdb_InOutMailSend5 = value
       End Set
   End Property
   Public Property mdb_InOutMailSend6() As String
       Get
           mdb_InOutMailSend6 = _mdb_InOutMailSend6
       End Get
       Set(ByVal value As String)
           _mdb_InOutMailSend6 = value
       End Set
   End Property
   Public Property mdb_NoticeMailSend1() As String
       Get
           mdb_NoticeMailSend1 = _mdb_NoticeMailSend1
       End Get
       Set(ByVal value As String)
           _mdb_NoticeMailSend1 = value
       End Set
   End Property
   Public Property mdb_NoticeMailSend2() As String
       Get
           mdb_NoticeMailSend2 = _mdb_NoticeMailSend2
       End Get
       Set(ByVal value As String)
           _mdb_NoticeMailSend2 = value
       End Set
   End Property
   Public Property mdb_NoticeMailSend3() As String
       Get
           mdb_NoticeMailSend3 = _mdb_NoticeMailSend3
       End Get
       Set(ByVal value As String)
           _mdb_NoticeMailSend3 = value
       End Set
   End Property
   Public Property mdb_NoticeMailSend4() As String
       Get
           mdb_NoticeMailSend4 = _mdb_NoticeMailSend4
       End Get
       Set(ByVal value As String)
           _mdb_NoticeMailSend4 = value
       End Set
   End Property
   Public Property mdb_NoticeMailSend5() As String
       Get
           mdb_NoticeMailSend5 = _mdb_NoticeMailSend5
       End Get
       Set(ByVal value As String)
           _mdb_NoticeMailSend5 = value
       End Set
   End Property
   Public Property mdb_NoticeMailSend6() As String
       Get
           mdb_NoticeMailSend6 = _mdb_NoticeMailSend6
       End Get
       Set(ByVal value As String)
           _mdb_NoticeMailSend6 = value
       End Set
   End Property
   ''' <summary>
   ''' There is no range check. A value such as -5 goes into the UPDATE or INSERT text as -5.
   ''' </summary>
   Public Property mdb_LocationX() As Long
       Get
           mdb_LocationX = _mdb_LocationX
       End Get
       Set(ByVal value As Long)
           _mdb_LocationX = value
       End Set
   End Property
   Public Property mdb_LocationY() As Long
       Get
           mdb_LocationY = _mdb_LocationY
       End Get
       Set(ByVal value As Long)
           _mdb_LocationY = value
       End Set
   End Property

   ''' <summary>
   ''' Within this class the value is only ever 0 or 1.
   ''' </summary>
   Public Property dim_RecCnt() As Integer
       Get
           dim_RecCnt = _dim_RecCnt
       End Get
       Set(ByVal value As Integer)
           _dim_RecCnt = value
       End Set
   End Property

   'SQL文字列リテラル用に単一引用符を二重化する
   Private Function SqlEsc(ByVal wStr As String) As String
       ' Doubling each quote keeps a value inside its single-quoted literal. For example, O'Neil
       ' becomes O''Neil, so the statement contains 'O''Neil' and the database stores O'Neil.
       SqlEsc = Replace(wStr, "'", "''")
   End Function

   ''' <summary>
   ''' This blanks all properties, so a lookup that finds nothing or fails leaves no data from an
   ''' earlier call. CardID_Get, CardIDNext_Read and CardNO_Chek call it before querying.
   ''' </summary>
   Public Sub Mdb_Init()

       mdb_CardID = ""                 'CardID
       mdb_CardNo = ""                 'カードNo
       mdb_Name = ""                   '名称
       mdb_Mail1 = ""                  'メールアドレス１
       mdb_Mail2 = ""                  'メールアドレス２
       mdb_Mail3 = ""                  'メールアドレス３
       mdb_Mail4 = ""                  'メールアドレス４
       mdb_Mail5 = ""                  'メールアドレス５
       mdb_Mail6 = ""                  'メールアドレス６
       mdb_InRoom = ""                 '入室メッセージ
       mdb_OutRoom = ""                '退室メッセージ
       ' The flag properties are Strings, so assigning False stores the text "False" by implicit
       ' conversion. A flag left at its reset value therefore reads as "False", not as an empty
       ' string.
       mdb_InOutMailSend1 = False      '入退室メール送信１
       mdb_InOutMailSend2 = False      '入退室メール送信２
       mdb_InOutMailSend3 = False      '入退室メール送信３
       mdb_InOutMailSend4 = False      '入退室メール送信４
       mdb_InOutMailSend5 = False      '入退室メール送信５
       mdb_InOutMailSend6 = False      '入退室メール送信６
       mdb_NoticeMailSend1 = False     'お知らせメール送信１
       mdb_NoticeMailSend2 = False     'お知らせメール送信２
       mdb_NoticeMailSend3 = False     'お知らせメール送信３
       mdb_NoticeMailSend4 = False     'お知らせメール送信４
       mdb_NoticeMailSend5 = False     'お知らせメール送信５
       mdb_NoticeMailSend6 = False     'お知らせメール送信６
       ' Both coordinates reset to 0, which is also what Val gives for an empty column.
       mdb_LocationX = 0               'X座標
       mdb_LocationY = 0               'Y座標

       dim_RecCnt = 0

   End Sub
   ''' <summary>
   ''' A True result means only that the query ran without an exception. Whether a row was found
   ''' shows in mdb_CardID: it is non-blank on a hit and "" on a miss.
   ''' </summary>
   Public Function CardID_Get(ByVal wKey As String) As Boolean

       Dim cn As New SqlCeConnection

       ' The result starts as True, and only the Catch block turns it to False.
       CardID_Get = True

       ' Clearing first means that a miss or a failure mid-read leaves blank properties rather
       ' than stale ones.
       Call Mdb_Init()

       Try
           cn.ConnectionString = cstOleDB
           cn.Open()

           Dim dr As SqlCeDataReader
           Dim od As SqlCeCommand = cn.CreateCommand

           ' The key is escaped before it goes into the literal. For example, the key A'1 produces
           ' WHERE CardId = 'A''1'.
           od.CommandText = "SELECT * FROM CardIff WHERE CardId = '" & SqlEsc(wKey) & "'"

           dr = od.ExecuteReader

           od.Dispose()

           ' Only the first matching row is copied. Any further rows with the same CardId are
           ' ignored.
           If dr.Read = True Then
               mdb_CardID = dr("CardID").ToString               'CardID
               mdb_CardNo = dr("CardNo").ToString               'カードNo
               mdb_Name = dr("Name").ToString                 '名称
               mdb_Mail1 = dr("Mail1").ToString                'メールアドレス１
               mdb_Mail2 = dr("Mail2").ToString                'メールアドレス２
               mdb_Mail3 = dr("Mail3").ToString                'メールアドレス３
               mdb_Mail4 = dr("Mail4").ToString                'メールアドレス４
               mdb_Mail5 = dr("Mail5").ToString                'メールアドレス５
               mdb_Mail6 = dr("Mail6").ToString                'メールアドレス６
               mdb_InRoom = dr("InRoom").ToString               '入室メッセージ
               mdb_OutRoom = dr("OutRoom").ToString              '退室メッセージ
               ' Each flag keeps the column's text exactly as ToString renders it, so callers
               ' compare strings, not Booleans.
               mdb_InOutMailSend1 = dr("InOutMailSend1").ToString           '入退室メール送信１
               mdb_InOutMailSend2 = dr("InOutMailSend2").ToString           '入退室メール送信２
               mdb_InOutMailSend3 = dr("InOutMailSend3").ToString           '入退室メール送信３
               mdb_InOutMailSend4 = dr("InOutMailSend4").ToString           '入退室メール送信４
               mdb_InOutMailSend5 = dr("InOutMailSend5").ToString          '入退室メール送信５
               mdb_InOutMailSend6 = dr("InOutMailSend6").ToString          '入退室メール送信６
               mdb_NoticeMailSend1 = dr("NoticeMailSend1").ToString         'お知らせメール送信１ 
               mdb_NoticeMailSend2 = dr("NoticeMailSend2").ToString         'お知らせメール送信２
               mdb_NoticeMailSend3 = dr("NoticeMailSend3").ToString         'お知らせメール送信３
               mdb_NoticeMailSend4 = dr("NoticeMailSend4").ToString         'お知らせメール送信４
               mdb_NoticeMailSend5 = dr("NoticeMailSend5").ToString        'お知らせメール送信５ 
               mdb_NoticeMailSend6 = dr("NoticeMailSend6").ToString        'お知らせメール送信６
               ' Val reads the leading number in the text. For example, "120" gives 120, "12abc"
               ' gives 12, and an empty string (including a NULL column) gives 0.
               mdb_LocationX = Val(dr("LocationX").ToString)         'X座標
               mdb_LocationY = Val(dr("LocationY").ToString)         'Y座標

           Else

               ' A blank CardID is how a caller recognises that no row matched.
               mdb_CardID = ""           'CardID
           End If

       Catch ex As Exception
           MsgBox("生徒マスタ読み込みエラー　" & vbCrLf & vbCrLf & ErrorToString(), _
                       MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
           CardID_Get = False
       Finally
           ' The Finally block runs on success and on failure, so the connection is closed and
           ' disposed on every path out of the method.
           cn.Close()
           cn.Dispose()
       End Try

   End Function

   ''' <summary>
   ''' The returned reader still needs the open connection, so cn is closed here only on failure.
   ''' The caller owns the reader and must close it, which closes the connection too. The result
   ''' is Nothing if opening or querying fails.
   ''' </summary>
   Public Function CardIDNext_Read() As SqlCeDataReader
       Dim cn As New SqlCeConnection

       ' The properties are reset here but never filled. Rows are read by the caller, through the
       ' returned reader.
       Call Mdb_Init()

       CardIDNext_Read = Nothing
       Try
           cn.ConnectionString = cstOleDB
           cn.Open()

           Dim dr As SqlCeDataReader
           Dim od As SqlCeCommand = cn.CreateCommand

           ' There is no WHERE or ORDER BY clause, so every row is returned, in whatever order the
           ' engine produces.
           od.CommandText = "SELECT * FROM CardIff"

           dr = od.ExecuteReader(CommandBehavior.CloseConnection)
           od.Dispose()

           ' On success the method returns the reader, and the connection stays open behind it.
           CardIDNext_Read = dr

       Catch ex As Exception
           MsgBox("生徒マスタ順読み込みエラー　" & vbCrLf & vbCrLf & ErrorToString(), _
                       MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
           ' The connection is closed only on this failure path; the method then returns Nothing.
           cn.Close()
       Finally
       End Try


   End Function

   ''' <summary>
   ''' This works like CardID_Get but matches on CardNo. It also sets dim_RecCnt to 1 on a hit; on a
   ''' miss every property stays blank from Mdb_Init. A True result means only that no exception
   ''' occurred.
   ''' </summary>
   Public Function CardNO_Chek(ByVal wKey As String) As Boolean

       Dim cn As New SqlCeConnection

       CardNO_Chek = True

       Call Mdb_Init()

       Try
           cn.ConnectionString = cstOleDB
           cn.Open()

           Dim dr As SqlCeDataReader
           Dim od As SqlCeCommand = cn.CreateCommand

           od.CommandText = "SELECT * FROM CardIff WHERE CardNo = '" & SqlEsc(wKey) & "'"

           dr = od.ExecuteReader

           od.Dispose()

           ' If several rows share a CardNo, only the first one returned is copied.
           If dr.Read = True Then
               mdb_CardID = dr("CardId").ToString               'CardID
               mdb_CardNo = dr("CardNo").ToString               'カードNo
               mdb_Name = dr("Name").ToString                 '名称
               mdb_Mail1 = dr("Mail1").ToString                'メールアドレス１
               mdb_Mail2 = dr("Mail2").ToString                'メールアドレス２
               mdb_Mail3 = dr("Mail3").ToString                'メールアドレス３
               mdb_Mail4 = dr("Mail4").ToString                'メールアドレス４
               mdb_Mail5 = dr("Mail5").ToString                'メールアドレス５
               mdb_Mail6 = dr("Mail6").ToString                'メールアドレス６
               mdb_InRoom = dr("InRoom").ToString               '入室メッセージ
               mdb_OutRoom = dr("OutRoom").ToString               '退室メッセージ
               mdb_InOutMailSend1 = dr("InOutMailSend1").ToString           '入退室メール送信１
               mdb_InOutMailSend2 = dr("InOutMailSend2").ToString           '入退室メール送信２
               mdb_InOutMailSend3 = dr("InOutMailSend3").ToString           '入退室メール送信３
               mdb_InOutMailSend4 = dr("InOutMailSend4").ToString           '入退室メール送信４
               mdb_InOutMailSend5 = dr("InOutMailSend5").ToString          '入退室メール送信５
               mdb_InOutMailSend6 = dr("InOutMailSend6").ToString          '入退室メール送信６
               mdb_NoticeMailSend1 = dr("NoticeMailSend1").ToString         'お知らせメール送信１ 
               mdb_NoticeMailSend2 = dr("NoticeMailSend2").ToString         'お知らせメール送信２
               mdb_NoticeMailSend3 = dr("NoticeMailSend3").ToString         'お知らせメール送信３
               mdb_NoticeMailSend4 = dr("NoticeMailSend4").ToString         'お知らせメール送信４
               mdb_NoticeMailSend5 = dr("NoticeMailSend5").ToString        'お知らせメール送信５ 
               mdb_NoticeMailSend6 = dr("NoticeMailSend6").ToString        'お知らせメール送信６
               mdb_LocationX = Val(dr("LocationX").ToString)         'X座標
               mdb_LocationY = Val(dr("LocationY").ToString)         'Y座標

               ' Callers can test dim_RecCnt = 1 to tell that the card number exists.
               dim_RecCnt = 1

           End If

       Catch ex As Exception
           MsgBox("生徒マスタ読み込みエラー２　" & vbCrLf & vbCrLf & ErrorToString(), _
                       MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
           ' On failure dim_RecCnt stays at 0, the same value a miss leaves.
           CardNO_Chek = False
       Finally
           cn.Close()
           cn.Dispose()
       End Try

   End Function
   ''' <summary>
   ''' wKbn Mode.Modify (0) matches the row by CardId; every other value matches it by CardNo. The SET
   ''' list also rewrites CardId and CardNo, so wKey must hold the old key while the properties hold
   ''' the new values.
   ''' </summary>
   Public Function CardID_UpDate(ByVal wKbn As Integer, ByVal wKey As String) As Boolean

       Dim cn As New SqlCeConnection

       ' The result is True unless an exception occurs. A key that matches no row still returns
       ' True, because the number of affected rows is never checked.
       CardID_UpDate = True

       Try
           Dim dr As SqlCeDataReader
           Dim od As SqlCeCommand

           Try

               Dim mSQL As String

               ' All 25 columns are written in a single statement. Any property the caller did not
               ' load first overwrites the stored value with what it holds, such as "" or "False"
               ' after Mdb_Init. The usual order is CardID_Get, change the properties, then
               ' CardID_UpDate. Text values are escaped; the two coordinates go in unquoted.
               mSQL = "UPDATE CardIff SET Name = '" & SqlEsc(mdb_Name) & "', " & _
                        "CardNo = '" & SqlEsc(mdb_CardNo) & "', " & _
                        "CardId = '" & SqlEsc(mdb_CardID) & "', " & _
                        "Mail1 = '" & SqlEsc(mdb_Mail1) & "', " & _
                        "Mail2 = '" & SqlEsc(mdb_Mail2) & "', " & _
                        "Mail3 = '" & SqlEsc(mdb_Mail3) & "', " & _
                        "Mail4 = '" & SqlEsc(mdb_Mail4) & "', " & _
                        "Mail5 = '" & SqlEsc(mdb_Mail5) & "', " & _
                        "Mail6 = '" & SqlEsc(mdb_Mail6) & "', " & _
                        "InRoom = '" & SqlEsc(mdb_InRoom) & "', " & _
                        "OutRoom = '" & SqlEsc(mdb_OutRoom) & "'," & _
                        "InOutMailSend1 = '" & SqlEsc(mdb_InOutMailSend1) & "', " & _
                        "InOutMailSend2 = '" & SqlEsc(mdb_InOutMailSend2) & "', " & _
                        "InOutMailSend3 = '" & SqlEsc(mdb_InOutMailSend3) & "', " & _
                        "InOutMailSend4 = '" & SqlEsc(mdb_InOutMailSend4) & "', " & _
                        "InOutMailSend5 = '" & SqlEsc(mdb_InOutMailSend5) & "', " & _
                        "InOutMailSend6 = '" & SqlEsc(mdb_InOutMailSend6) & "', " & _
                        "NoticeMailSend1 = '" & SqlEsc(mdb_NoticeMailSend1) & "', " & _
                        "NoticeMailSend2 = '" & SqlEsc(mdb_NoticeMailSend2) & "', " & _
                        "NoticeMailSend3 = '" & SqlEsc(mdb_NoticeMailSend3) & "', " & _
                        "NoticeMailSend4 = '" & SqlEsc(mdb_NoticeMailSend4) & "', " & _
                        "NoticeMailSend5 = '" & SqlEsc(mdb_NoticeMailSend5) & "', " & _
                        "NoticeMailSend6 = '" & SqlEsc(mdb_NoticeMailSend6) & "', " & _
                        "LocationX = " & mdb_LocationX & "," & _
                        "LocationY = " & mdb_LocationY

               ' For example, to change a card's CardId from A1 to B2, set mdb_CardID to "B2" and
               ' pass "A1" as wKey with Mode.Modify.
               If wKbn = Mode.Modify Then
                   mSQL = mSQL & " WHERE CardId = '" & SqlEsc(wKey) & "'"
               Else
                   mSQL = mSQL & " WHERE CardNo = '" & SqlEsc(wKey) & "'"

               End If

               ' The connection opens inside the inner Try, so a failure here is also reported
               ' through the message box.
               cn.ConnectionString = cstOleDB
               cn.Open()

               od = cn.CreateCommand

               od.CommandText = mSQL

               ' The statement runs through ExecuteReader, and its returned reader is not used for
               ' any rows.
               dr = od.ExecuteReader
               od.Dispose()

           Catch ex As Exception
               MsgBox("生徒マスタ更新エラー　" & vbCrLf & vbCrLf & ErrorToString(), _
                           MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
               CardID_UpDate = False
           End Try

       Finally
           ' The outer Finally closes and disposes the connection on every path, including when
           ' Open itself failed.
           cn.Close()
           cn.Dispose()
       End Try

   End Function

   ''' <summary>
   ''' The CardId column is filled from wKey, not from mdb_CardID. Every other column comes from the
   ''' properties, so they must be set before this call.
   ''' </summary>
   Public Function CardID_Add(ByVal wKey As String) As Boolean

       Dim cn As New SqlCeConnection

       CardID_Add = True

       Try
           Dim dr As SqlCeDataReader
           Dim od As SqlCeCommand

           Try
               cn.ConnectionString = cstOleDB
               cn.Open()
               od = cn.CreateCommand

               ' The column list and the VALUES list must stay in the same order, 25 entries each.
               ' Inserting or moving a column in one list but not the other would shift every
               ' later value into the wrong column.
               od.CommandText = "INSERT INTO CardIff(CardId, CardNo, Name, Mail1, Mail2, Mail3, Mail4, Mail5, Mail6 ,InRoom, OutRoom, " _
                        & " InOutMailSend1, InOutMailSend2, InOutMailSend3, InOutMailSend4, InOutMailSend5, InOutMailSend6, " _
                        & " NoticeMailSend1, NoticeMailSend2, NoticeMailSend3, NoticeMailSend4, NoticeMailSend5, NoticeMailSend6, LocationX, LocationY) " _
                        & "VALUES('" & SqlEsc(wKey) & "', '" _
                        & SqlEsc(mdb_CardNo) & "', '" _
                        & SqlEsc(mdb_Name) & "', '" _
                        & SqlEsc(mdb_Mail1) & "', '" _
                        & SqlEsc(mdb_Mail2) & "', '" _
                        & SqlEsc(mdb_Mail3) & "', '" _
                        & SqlEsc(mdb_Mail4) & "', '" _
                        & SqlEsc(mdb_Mail5) & "', '" _
                        & SqlEsc(mdb_Mail6) & "', '" _
                        & SqlEsc(mdb_InRoom) & "', '" _
                        & SqlEsc(mdb_OutRoom) & "','" _
                        & SqlEsc(mdb_InOutMailSend1) & "', '" _
                        & SqlEsc(mdb_InOutMailSend2) & "', '" _
                        & SqlEsc(mdb_InOutMailSend3) & "', '" _
                        & SqlEsc(mdb_InOutMailSend4) & "', '" _
                        & SqlEsc(mdb_InOutMailSend5) & "', '" _
                        & SqlEsc(mdb_InOutMailSend6) & "', '" _
                        & SqlEsc(mdb_NoticeMailSend1) & "', '" _
                        & SqlEsc(mdb_NoticeMailSend2) & "', '" _
                        & SqlEsc(mdb_NoticeMailSend3) & "', '" _
                        & SqlEsc(mdb_NoticeMailSend4) & "', '" _
                        & SqlEsc(mdb_NoticeMailSend5) & "', '" _
                        & SqlEsc(mdb_NoticeMailSend6) & "', " _
                        & mdb_LocationX & "," _
                        & mdb_LocationY & ")"

               ' If the database rejects the row for any reason, the exception is caught below and
               ' the method returns False.
               dr = od.ExecuteReader
               od.Dispose()

           Catch ex As Exception
               MsgBox("生徒マスタ追加エラー　" & vbCrLf & vbCrLf & ErrorToString(), _
              MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
               CardID_Add = False
           End Try

       Finally
           cn.Close()
           cn.Dispose()
       End Try

   End Function
   ''' <summary>
   ''' This deletes every row whose CardID equals wKey. A key that matches nothing is not an error,
   ''' and the method still returns True.
   ''' </summary>
   Public Function CardID_Del(ByVal wKey As String) As Boolean
       Dim cn As New SqlCeConnection

       CardID_Del = True

       Try
           cn.ConnectionString = cstOleDB
           cn.Open()

           Dim od As SqlCeCommand = cn.CreateCommand

           ' The key is escaped the same way as in the lookups, so a key containing a quote still
           ' matches exactly.
           od.CommandText = "DELETE FROM CardIff WHERE CardID = '" & SqlEsc(wKey) & "'"
           od.ExecuteNonQuery()

           od.Dispose()


       Catch ex As Exception
           MsgBox("生徒マスタ削除エラー　" & vbCrLf & vbCrLf & ErrorToString(), _
                  MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
           CardID_Del = False
       Finally
           cn.Close()
           cn.Dispose()

       End Try

   End Function

   ''' <summary>
   ''' There is no WHERE clause, so InRoom and OutRoom are emptied in every row. All other columns
   ''' are left unchanged.
   ''' </summary>
   Public Function CardID_Init() As Boolean
       Dim cn As New SqlCeConnection

       CardID_Init = True

       Try
           cn.ConnectionString = cstOleDB
           cn.Open()

           Dim dr As SqlCeDataReader
           Dim od As SqlCeCommand = cn.CreateCommand

           od.CommandText = "UPDATE CardIff SET InRoom = '', OutRoom = '' "

           dr = od.ExecuteReader

           od.Dispose()

       Catch ex As Exception
           MsgBox("生徒マスタ初期化エラー　" & vbCrLf & vbCrLf & ErrorToString(), _
                   MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
           ' False is returned only when opening the connection or running the statement throws.
           CardID_Init = False
       Finally
           cn.Close()
           cn.Dispose()

       End Try
   End Function

   ''' <summary>
   ''' This counts the rows where the named column is not an empty string. For example, wColName
   ''' "Mail1" produces SELECT Count(*) FROM CardIff WHERE Mail1&lt;&gt;''.
   ''' </summary>
   Public Function CardNO_CntGet(ByVal wColName As String) As Integer
       Dim cn As New SqlCeConnection

       CardNO_CntGet = 0

       Try
           cn.ConnectionString = cstOleDB
           cn.Open()

           Dim od As SqlCeCommand = cn.CreateCommand

           ' wColName goes into the statement as it is, without quotes or escaping, so it must be
           ' the exact name of a CardIff column. Rows where that column is NULL are not counted,
           ' because NULL <> '' is not true in SQL.
           od.CommandText = "SELECT Count(*) FROM CardIff WHERE " & wColName & "<>''"
           ' ExecuteScalar returns the single count value, and CInt converts it to the Integer
           ' result.
           CardNO_CntGet = CInt(od.ExecuteScalar)

       Catch ex As Exception
           MsgBox("生徒マスタ件数取得エラー　" & vbCrLf & vbCrLf & ErrorToString(), _
                   MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
           ' A failure also returns 0, the same value as a table with no matching rows, so callers
           ' cannot tell the two apart from the result alone.
           CardNO_CntGet = 0
       Finally
           cn.Close()
           cn.Dispose()
       End Try
   End Function

End Class
