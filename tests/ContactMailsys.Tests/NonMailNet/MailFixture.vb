''' <summary>Starts the mail-server stand-in once for every test of the collection, on its own folder.</summary>
Public Class MailFixture
    Public Const Smtp As Integer = 12525, Smtps As Integer = 12465, Pop As Integer = 12110, Pops As Integer = 12995
    Public Const User As String = "school@localhost", Pass As String = "secret"
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath, "mailbox_" & Path.GetRandomFileName)

    Public Sub New()
        Stubs.MailServer.Start(Folder, User, Pass, Smtp, Smtps, Pop, Pops, Path.Combine(RepoRoot, "stubs", "cert", "localhost.pfx"))
    End Sub

    Public Shared Function RepoRoot() As String
        Dim d As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(d, "stubs"))
            d = Path.GetDirectoryName(d.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return d
    End Function

    ''' <summary>The newest message file the stand-in kept, as ASCII text.</summary>
    Public Function LastMail() As String
        Return File.ReadAllText(Directory.GetFiles(Folder, "*.eml").OrderBy(Function(f) f).Last, Encoding.ASCII)
    End Function
End Class

<CollectionDefinition("mail")>
Public Class MailCollection
    Implements ICollectionFixture(Of MailFixture)
End Class
