' NonMailNet's example: sends one mail with SmtpSend (STARTTLS, AUTH LOGIN) to the mail-server
' stand-in on localhost, reads the newest one back with PopRecv and splits it with PopData.
Module Example
    Sub Main()
        Dim mc As New NonMailNet.NonMailClass
        mc.SmtpSend("localhost", 2525, "school@localhost", "secret", "塾 <school@localhost>", "family@example.com", "", "",
                    "入室のお知らせ", "山田さんが入室しました。", "", "LOGIN", True, "TLS")
        Dim stat As String = mc.PopRecv("localhost", 2110, "school@localhost", "secret", "STAT")
        Console.Write("STAT: " & stat)
        Dim mail As String = mc.PopRecv("localhost", 2110, "school@localhost", "secret", "RETR " & stat.Split(" "c)(1))
        Dim fadr As String = "", tadr As String = "", cadr As String = "", subj As String = "", body As String = "", fils As String = "", pths As String = ""
        mc.PopData(mail, fadr, tadr, cadr, subj, body, fils, pths)
        Console.WriteLine("From: " & fadr)
        Console.WriteLine("To: " & tadr)
        Console.WriteLine("Subject: " & subj)
        Console.WriteLine("Body: " & body)
    End Sub
End Module
