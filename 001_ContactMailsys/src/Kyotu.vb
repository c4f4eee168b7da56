''' <summary>
''' Shared settings module: it holds the application names, the pieces of the local database
''' connection string, the vendor web and FTP addresses with their login, and a period constant. It
''' also has two helpers that check the run environment and read the C: drive's volume serial number
''' through WMI.
''' </summary>
Module Kyotu
    Public Const APName = "あんしんメール入退室配信ソフト"
    Public Const APName2 = "あんしんメール配信システム"

    Public cstOleDB As String
    ''' <summary>
    ''' Data Source= and the \DB\ContactMailsysDB.sdf suffix sit around a folder path, so joining
    ''' them with a folder gives a SQL Server Compact connection string.
    ''' </summary>
    Public Const cstOleInfo1 = "Data Source="
    Public Const cstOleInfo2 = "\DB\ContactMailsysDB.sdf;Password=YOUR_DB_PASSWORD;Persist Security Info=True;"

    Public Const cstDBName = "\Dormevel\ContactMailsys"

    Public Const cstIntserver As String = "http://www.mailvendor.example"
    Public Const cstOdserver As String = "http://www.mailvendor.example/contactmail/order.html"
    Public Const cstinquiry As String = "http://www.mailvendor.example/contact"
    Public Const cstSuserver As String = "http://www.mailvendor.example/contactmail/contactmailsyssupport.html"
    Public Const cstPaserver As String = "ftp://www.mailvendor.example/contactmail/payment/"
    Public Const cstRegist As String = "ftp://www.mailvendor.example/contactmail/regist/"
    Public Const cstUpserver As String = "ftp://www.mailvendor.example/contactmail/newap/"
    Public Const cstRunserver As String = "ftp://www.mailvendor.example/contactmail/runningiff/"
    Public Const cstUserid As String = "ftpuser@mailvendor.example"
    Public Const cstPass As String = "YOUR_FTP_PASSWORD"

    Public Const cstkikan As Integer = 30

    Public svMainText As String

    ' 運用環境チェック：プログラムのフォルダから読み込むDLLの存在
    Public Function isDLLExists() As Boolean
        ' The loop stops at the first missing file, so the result is True only when all four files
        ' are in the program folder.
        For Each wDll As String In New String() {"NonMailNet.dll", "System.Data.SqlServerCe.dll", "Kernel32.dll", "FelicaLib.dll"}
            If System.IO.File.Exists(System.IO.Path.Combine(My.Application.Info.DirectoryPath, wDll)) = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ' ハードディスク番号
    Public Function VolumeSerialNumber() As String
        ' This asks WMI for logical disk C:, and the loop below picks out the VolumeSerialNumber
        ' property by name.
        Dim mo As New System.Management.ManagementObject("Win32_LogicalDisk.DeviceID=""C:""")
        Dim pd As System.Management.PropertyData
        For Each pd In mo.Properties
            If pd.Name = "VolumeSerialNumber" Then
                Return pd.Value.ToString()
            End If
        Next
        ' This line is reached only when no property has that name, and the caller then gets
        ' Nothing.
        Return Nothing
    End Function

End Module
