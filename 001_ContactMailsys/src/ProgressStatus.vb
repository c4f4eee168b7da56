''' <summary>
''' Small modeless window that tells what the program is doing (start checks, label alignment).
''' </summary>
Public Class ProgressStatus

End Class
