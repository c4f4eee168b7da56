''' <summary>
''' Entry point of the test assembly, for a job that must run in a process of its own as the program
''' runs (no test host to survive an exception on a background thread): the card touch.
''' </summary>
Module Program
    Sub Main()
        EntryExitTests.CardTouchJob()
    End Sub
End Module
