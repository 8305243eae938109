' Stand-in for the game client, a host program that is not rebuilt here: it writes the command line
' that started it to started.txt in its working folder, and exits.
Module GameClient
    Sub Main()
        IO.File.WriteAllText("started.txt", Environment.CommandLine)
    End Sub
End Module
