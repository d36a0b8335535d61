''' <summary>
''' Runs the tests through xunit's console runner in this process. The program's windows find their
''' files from Application.StartupPath, which is this program's folder. The listener threads stay
''' blocked on their sockets, so the process ends with Environment.Exit.
''' </summary>
Module Runner
    Sub Main(ByVal Args() As String)
        Dim Options As New List(Of String) From {GetType(Runner).Assembly.Location, "-noappdomain"}
        Options.AddRange(Args)
        Environment.Exit(Xunit.ConsoleClient.Program.Main(Options.ToArray()))
    End Sub
End Module
