''' <summary>
''' ユーザー登録：the licence registration. 登録 stamps the user code only when the vendor's
''' payment folder holds a file named after it; 解除 releases the registration (for a move to a
''' new PC).
''' </summary>
Public Class UserRegist
    ''' <summary>
    ''' SystemMstAccess is shared by every handler. Each handler calls SystemMst_Get before it reads
    ''' or sets the mdb_ fields, and SystemMst_UpDate to store them.
    ''' </summary>
    Dim SystemMstAccess As New SQLSysTemMst

    Private Sub UserRegist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If the record can't be read, the text box stays empty.
        If SystemMstAccess.SystemMst_Get() = True Then
            TextUserCD.Text = SystemMstAccess.mdb_UserCD
        End If
    End Sub

    '----購入確認：入金フォルダにユーザーコードのファイルが有るか（MDTM）
    Private Function PaymentChek(ByVal wUserCD As String) As Boolean
        Try
            ' Asks the FTP server for the modification time (MDTM) of a file whose name is exactly
            ' the user code under Kyotu.cstPaserver. Any exception gives False: a missing file
            ' (550), a login failure or a network failure all do. So an unreachable server is
            ' reported as an unconfirmed purchase.
            Dim request As System.Net.FtpWebRequest = CType(System.Net.FtpWebRequest.Create(New Uri(Kyotu.cstPaserver & wUserCD)), System.Net.FtpWebRequest)
            request.Credentials = New System.Net.NetworkCredential(Kyotu.cstUserid, Kyotu.cstPass)
            request.Method = System.Net.WebRequestMethods.Ftp.GetDateTimestamp
            Dim response As System.Net.FtpWebResponse = CType(request.GetResponse(), System.Net.FtpWebResponse)
            response.Close()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Private Sub BtnRegist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRegist.Click
        ' The input is checked after trimming, so a code of only spaces counts as empty.
        If TextUserCD.Text.Trim = "" Then
            MessageBox.Show("　ユーザーコードが入力されていません。　", "あんしんメール入退室配信ソフト")
            TextUserCD.Focus()
            Exit Sub
        End If
        ' The wait cursor covers only the blocking FTP call. It is set back on both paths before
        ' any message box appears.
        Me.Cursor = Cursors.WaitCursor
        If PaymentChek(TextUserCD.Text.Trim) = False Then
            Me.Cursor = Cursors.Default
            MessageBox.Show("　購入手続きが確認出来ません。　" & vbCrLf & _
                            "　購入手続き後、もう一度ユーザー登録をお願い致します。　", "あんしんメール入退室配信ソフト")
            Exit Sub
        End If
        Me.Cursor = Cursors.Default
        ' The record is read again just before three fields change. If that read fails, nothing is
        ' written and no message is shown.
        If SystemMstAccess.SystemMst_Get() = False Then
            Exit Sub
        End If
        ' The registration date is stored as eight digits: year, month, day.
        SystemMstAccess.mdb_RegistrationDate = Format(Date.Now, "yyyyMMdd")
        SystemMstAccess.mdb_UserCD = TextUserCD.Text.Trim
        SystemMstAccess.mdb_HDVolNo = Kyotu.VolumeSerialNumber
        If SystemMstAccess.SystemMst_UpDate() = True Then
            MessageBox.Show("　ユーザー登録が完了しました。　", "あんしんメール入退室配信ソフト")
        End If
    End Sub

    Private Sub BtnRelease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRelease.Click
        ' The default button is No (Button2), so pressing Enter leaves the registration in place.
        If MessageBox.Show("　ユーザー登録を解除します。　宜しいですか？　　", "あんしんメール入退室配信ソフト", _
                                                 MessageBoxButtons.YesNo, _
                                                 MessageBoxIcon.Question, _
                                                 MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        If SystemMstAccess.SystemMst_Get() = False Then
            Exit Sub
        End If
        ' The three fields are cleared with empty strings. The text box is cleared only when the
        ' update reports success.
        SystemMstAccess.mdb_RegistrationDate = ""
        SystemMstAccess.mdb_UserCD = ""
        SystemMstAccess.mdb_HDVolNo = ""
        If SystemMstAccess.SystemMst_UpDate() = True Then
            TextUserCD.Text = ""
            MessageBox.Show("　ユーザー登録を解除しました。　", "あんしんメール入退室配信ソフト")
        End If
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
End Class
