' Stand-in for ApplicationCopy.exe, the separate updater program that ContactMailsys starts after
' the user accepts an update; it is not in this source and is not rebuilt: this one only ends.
Module ApplicationCopy
    Sub Main()
    End Sub
End Module
