' Stand-in for the PaSoRi FeliCa card reader behind modFelicaLib.CFelicaLib (a device).
' The reader is connected when the environment variable FELICA_READER names an existing file;
' a card lies on it while the file's first line holds its IDm (16 hex digits) and the second
' line its PMm; an empty file means no card.
Public Class CFelicaLib
    Private Connected As Boolean
    Private IDm As String = ""
    Private PMm As String = ""

    Private Shared Function ReaderFile() As String
        Return Environment.GetEnvironmentVariable("FELICA_READER")
    End Function

    Public Function Pasori_Connect() As Boolean
        Connected = Not String.IsNullOrEmpty(ReaderFile()) AndAlso IO.File.Exists(ReaderFile())
        Return Connected
    End Function

    ''' <summary>True when a card lies on the connected reader; its IDm and PMm are kept for getIDm / getPMm.</summary>
    Public Function Polling() As Boolean
        IDm = ""
        PMm = ""
        If Not Connected OrElse Not IO.File.Exists(ReaderFile()) Then Return False
        Dim card() As String = IO.File.ReadAllLines(ReaderFile())
        If card.Length = 0 OrElse card(0).Trim = "" Then Return False
        IDm = card(0).Trim
        If card.Length > 1 Then PMm = card(1).Trim
        Return True
    End Function

    Public Function getIDm() As String
        Return IDm
    End Function

    Public Function getPMm() As String
        Return PMm
    End Function

    Public Sub Pasori_Free()
        Connected = False
    End Sub
End Class
