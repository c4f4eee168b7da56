''' <summary>
''' Tells that a newer version is on the server: OK = update now, Cancel = not now.
''' </summary>
Public Class UpDateDialog

End Class
