' Stores entry and exit records in a local SQL Server Compact table named InOutrecord and reads
' them back one month at a time. TabelChek_Get creates the table, so it must have succeeded before
' rows are added or read. Callers set the properties and call InOutrecord_Add to insert one row,
' while InOutrecordNext_Read hands back an open reader over a month of rows. Every method opens
' its own connection from cstOleDB and reports failures in a message box instead of throwing.
Imports System.Data.SqlServerCe

Public Class SQLinoutrecord

    Dim svConnectionString As String
    Dim iniRead As New InitialProcedure

    ''' <summary>
    ''' The backing fields are Protected, so a derived class can set them directly; each property is
    ''' a plain get and set with no checks.
    ''' </summary>
    Protected _mdb_CardID As String
    '入退管理No
    Public Property mdb_CardID() As String
        'CardID
        Get
            Return _mdb_CardID
        End Get
        Set(ByVal Value As String)
            _mdb_CardID = Value
        End Set
    End Property
    Protected _mdb_CardNo As String
    '通し番号
    Public Property mdb_CardNo() As String
        'CardNo
        Get
            Return _mdb_CardNo
        End Get
        Set(ByVal Value As String)
            _mdb_CardNo = Value
        End Set
    End Property
    Protected _mdb_Name As String
    '氏名　
    Public Property mdb_Name() As String
        'Name
        Get
            Return _mdb_Name
        End Get
        Set(ByVal Value As String)
            _mdb_Name = Value
        End Set
    End Property
    Protected _mdb_InDay As String
    '入退日付
    Public Property mdb_InDay() As String
        'InDay
        Get
            Return _mdb_InDay
        End Get
        Set(ByVal Value As String)
            _mdb_InDay = Value
        End Set
    End Property
    Protected _mdb_InOutkbn As String
    '入退区分
    Public Property mdb_InOutkbn() As String
        'InOutkbn
        Get
            Return _mdb_InOutkbn
        End Get
        Set(ByVal Value As String)
            _mdb_InOutkbn = Value
        End Set
    End Property
    Protected _mdb_InOutroom As String
    '入退室
    Public Property mdb_InOutroom() As String
        'InOutroom
        Get
            Return _mdb_InOutroom
        End Get
        Set(ByVal Value As String)
            _mdb_InOutroom = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True when the table is created or already exists, and False after any other failure.
    ''' All six columns are NOT NULL text.
    ''' </summary>
    Public Function TabelChek_Get() As Boolean
        Dim wret As Boolean
        Dim cn As New SqlServerCe.SqlCeConnection
        Dim stSql As String
        Dim cm As SqlServerCe.SqlCeCommand

        wret = True
        Try
            cn.ConnectionString = cstOleDB
            cn.Open()
            stSql = "CREATE TABLE InOutrecord (CardId nvarchar(20) NOT NULL, " & _
                                                "CardNo nvarchar(10) NOT NULL," & _
                                                "Name nvarchar(30) NOT NULL," & _
                                                "InDay nvarchar(10) NOT NULL," & _
                                                "InOutkbn nvarchar(1) NOT NULL," & _
                                                "InOutRoom nvarchar(10) NOT NULL)"

            cm = New SqlCeCommand(stSql, cn)
            cm.CommandType = CommandType.Text
            cm.ExecuteNonQuery()

        Catch ex As Exception


            ' Only an exception whose message starts with this fixed text is ignored, as the table
            ' already exists; any other failure shows a message box and returns False.
            If ex.Message.Substring(0, 11) <> "指定されたテーブルは既" Then

                MsgBox("入退室履歴テーブル作成エラー　" & vbCrLf & vbCrLf & ErrorToString(), MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
                wret = False
            End If
        Finally
            ' Runs on success and failure alike, so the connection is released even when the
            ' CREATE fails.
            cn.Close()
            cn.Dispose()
        End Try

        Return wret


    End Function

    ''' <summary>
    ''' The CardId column takes wKey, not mdb_CardID, so the caller must pass the key; the other
    ''' five columns come from the properties. Returns True once the statement has run, or False
    ''' after a message box on any error.
    ''' </summary>
    Public Function InOutrecord_Add(ByVal wKey As String) As Boolean
        Dim wret As Boolean
        Dim cn As New SqlServerCe.SqlCeConnection
        Dim dr As SqlServerCe.SqlCeDataReader
        Dim cmi As SqlServerCe.SqlCeCommand

        Try

            cn.ConnectionString = cstOleDB
            cn.Open()
            cmi = cn.CreateCommand

            cmi.CommandText = "INSERT INTO InOutrecord(CardId, CardNo, Name, InDay, InOutkbn, InOutroom) VALUES(@CardId, " & _
                                               "@CardNo, " & _
                                               "@Name, " & _
                                               "@InDay, " & _
                                               "@InOutkbn, " & _
                                               "@InOutroom )"
            ' If(x, "") turns a Nothing value into an empty string, so every parameter carries a
            ' value for its NOT NULL column.
            cmi.Parameters.AddWithValue("@CardId", If(wKey, ""))
            cmi.Parameters.AddWithValue("@CardNo", If(mdb_CardNo, ""))
            cmi.Parameters.AddWithValue("@Name", If(mdb_Name, ""))
            cmi.Parameters.AddWithValue("@InDay", If(mdb_InDay, ""))
            cmi.Parameters.AddWithValue("@InOutkbn", If(mdb_InOutkbn, ""))
            cmi.Parameters.AddWithValue("@InOutroom", If(mdb_InOutroom, ""))

            dr = cmi.ExecuteReader()
            cmi.Dispose()
            wret = True

        Catch ex As Exception

            MsgBox("入退室履歴追加エラー　" & vbCrLf & vbCrLf & ErrorToString(), MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
            wret = False

        Finally
            cn.Close()    'DB切断
            cn.Dispose()


        End Try

        Return wret

    End Function


    ''' <summary>
    ''' Resets all six properties to empty strings so values from an earlier record do not carry
    ''' into the next insert.
    ''' </summary>
    Public Sub InOutrecord_Init()

        mdb_CardID = ""
        mdb_CardNo = ""
        mdb_Name = ""
        mdb_InDay = ""
        mdb_InOutkbn = ""
        mdb_InOutroom = ""

    End Sub

    ''' <summary>
    ''' Returns the month's rows sorted by CardNo, then InDay, InOutkbn and InOutroom, or Nothing
    ''' after an error, so callers must check for Nothing before reading.
    ''' </summary>
    Public Function InOutrecordNext_Read(ByVal wYM As String) As SqlServerCe.SqlCeDataReader

        Dim cn As New SqlServerCe.SqlCeConnection
        Dim dr As SqlServerCe.SqlCeDataReader
        Dim cmS As SqlServerCe.SqlCeCommand
        Dim wymwe, wymwd As String
        Dim retdr As SqlServerCe.SqlCeDataReader

        ' Only clears the properties; reading the rows does not fill them.
        Call InOutrecord_Init()

        ' The month becomes a text range: slashes are removed and "01" and "31" appended, so an
        ' input of "X/Y" gives "XY01" to "XY31". Since InDay is nvarchar, Between compares text,
        ' so a value such as "XY15" is included, and months shorter than 31 days need no special
        ' case.
        wymwe = wYM.Replace("/", "") & "01"
        wymwd = wYM.Replace("/", "") & "31"

        Try

            ' The connection is not closed here because the returned reader reads through it;
            ' closing the reader closes it.
            cn.ConnectionString = cstOleDB
            cn.Open()

            cmS = cn.CreateCommand

            cmS.CommandText = "SELECT * FROM InOutrecord WHERE InDay Between @wymwe And @wymwd ORDER BY CardNo, InDay, InOutkbn, InOutroom"
            cmS.Parameters.AddWithValue("@wymwe", wymwe)
            cmS.Parameters.AddWithValue("@wymwd", wymwd)

            ' CloseConnection ties the connection to the reader's lifetime.
            dr = cmS.ExecuteReader(CommandBehavior.CloseConnection)
            cmS.Dispose()
            retdr = dr

        Catch ex As Exception

            MsgBox("入退室履歴順読み込みエラー　" & vbCrLf & vbCrLf & ErrorToString(), MsgBoxStyle.OkOnly, "あんしんメール入退室配信ソフト")
            ' No reader exists on failure to close the connection, so it is closed here.
            cn.Close()
            Return Nothing

        Finally
        End Try

        Return retdr

    End Function

End Class
