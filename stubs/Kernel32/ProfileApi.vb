' Stand-in for Windows' kernel32 INI calls (GetPrivateProfileString / WritePrivateProfileString),
' which can't be loaded here: they read and write INI files as Windows does.
Public Module ProfileApi

    Private Function Lines(file As String) As List(Of String)
        Return If(IO.File.Exists(file), IO.File.ReadAllLines(file).ToList, New List(Of String))
    End Function

    ''' <summary>Index of the key's line inside the section (-1 when absent) and of the section's last line (-1 when no section).</summary>
    Private Sub Find(text As List(Of String), section As String, key As String, ByRef keyAt As Integer, ByRef lastAt As Integer)
        keyAt = -1
        lastAt = -1
        Dim inside As Boolean = False
        For i As Integer = 0 To text.Count - 1
            Dim t As String = text(i).Trim
            If t.StartsWith("[") Then
                inside = String.Equals(t.TrimStart("["c).TrimEnd("]"c).Trim, section, StringComparison.OrdinalIgnoreCase)
                If inside Then lastAt = i
            ElseIf inside Then
                If t <> "" Then lastAt = i
                Dim eq As Integer = t.IndexOf("="c)
                If eq > 0 AndAlso keyAt < 0 AndAlso String.Equals(t.Substring(0, eq).Trim, key, StringComparison.OrdinalIgnoreCase) Then keyAt = i
            End If
        Next
    End Sub

    ''' <summary>Copies the value (or the default) followed by a NUL into the buffer and returns its length.</summary>
    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefValue As String, ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim text As List(Of String) = Lines(Native(lpFileName))
        Dim keyAt, lastAt As Integer
        Find(text, lpAppName, lpKeyName, keyAt, lastAt)
        Dim value As String = If(lpDefValue, "")
        If keyAt >= 0 Then
            value = text(keyAt).Substring(text(keyAt).IndexOf("="c) + 1).Trim
            If value.Length >= 2 AndAlso (value(0) = """"c Or value(0) = "'"c) AndAlso value.EndsWith(value(0)) Then value = value.Substring(1, value.Length - 2)
        End If
        If value.Length > nSize - 1 Then value = value.Substring(0, nSize - 1)
        Dim rest As String = If(lpReturnedString Is Nothing OrElse lpReturnedString.Length <= value.Length + 1, "", lpReturnedString.Substring(value.Length + 1))
        lpReturnedString = value & Chr(0) & rest
        Return value.Length
    End Function

    ''' <summary>Adds or replaces the key (making the section and file when missing); nonzero on success.</summary>
    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Try
            Dim file As String = Native(lpFileName)
            Dim text As List(Of String) = Lines(file)
            Dim keyAt, lastAt As Integer
            Find(text, lpAppName, lpKeyName, keyAt, lastAt)
            Dim line As String = lpKeyName & "=" & lpString
            If keyAt >= 0 Then
                text(keyAt) = line
            ElseIf lastAt >= 0 Then
                text.Insert(lastAt + 1, line)
            Else
                text.Add("[" & lpAppName & "]")
                text.Add(line)
            End If
            IO.File.WriteAllLines(file, text)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Function Native(file As String) As String
        Return file.Replace("\"c, Path.DirectorySeparatorChar)
    End Function
End Module
