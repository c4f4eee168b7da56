Public Class InitialProcedure
    '定義變數
    Const wIniFileName As String = "ini\ContactMailsys.ini"
    ''' <summary>
    ''' Reads one key's value from ContactMailsys.ini under stCurrentDir; when the section or key is
    ''' missing, DefValue is what ends up in the buffer.
    ''' </summary>
    Public Function IniFileRead(ByVal SecName As String, ByVal KeyName As String, ByVal DefValue As String, ByVal stCurrentDir As String) As String
        Dim wAns As String
        Dim Bufsize As Integer
        Dim wIniFileName As String
        Dim X As Integer
        '字串預設255大小Keep字串大小Buf

        wAns = Space(255)

        ' Bufsize tells GetPrivateProfileString it may write at most 255 characters, so longer
        ' values come back truncated.
        Bufsize = Len(wAns)
        wIniFileName = stCurrentDir & "\ini\ContactMailsys.ini"
        X = GetPrivateProfileString(SecName, KeyName, DefValue, wAns, Bufsize, wIniFileName)
        wAns = Left(wAns, InStr(wAns, Chr(0)) - 1) '去掉Buf後無用的字串
        Return (wAns)
    End Function
    Public Function IniFileWrite(ByVal SecName As String, ByVal KeyName As String, ByVal Param As String) As Integer
        Dim vAns As Integer
        Dim wFileName As String
        ' The same file IniFileRead reads: the data folder (Personal folder + cstDBName) + the
        ' class constant.
        wFileName = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & cstDBName & "\" & wIniFileName
        ' The Win32 call's result is passed back unchanged: nonzero on success, zero on failure.
        vAns = WritePrivateProfileString(SecName, KeyName, Param, wFileName)
        IniFileWrite = vAns
    End Function
End Class
