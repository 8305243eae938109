' Stand-in for the game client, a host program that is not rebuilt here: a moment after it starts,
' when the program that started it may have ended, it writes a line to its standard error, as a
' real client may; then it writes the command line that started it to started.txt in its working
' folder, whole at once (a reader that sees the file sees its line), and exits.
Module GameClient
    Sub Main()
        Threading.Thread.Sleep(1000)
        Console.Error.WriteLine("Game client started.")
        IO.File.WriteAllText("started.tmp", Environment.CommandLine)
        IO.File.Delete("started.txt")
        IO.File.Move("started.tmp", "started.txt")
    End Sub
End Module
