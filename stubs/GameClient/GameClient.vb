' Stand-in for the game client, a host program that is not rebuilt here: a moment after it starts,
' when the program that started it may have ended, it writes a line to its standard error, as a
' real client may; then it writes the command line that started it to started.txt in its working
' folder, and exits.
Module GameClient
    Sub Main()
        Threading.Thread.Sleep(1000)
        Console.Error.WriteLine("Game client started.")
        IO.File.WriteAllText("started.txt", Environment.CommandLine)
    End Sub
End Module
