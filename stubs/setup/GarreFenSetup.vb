' Stand-in for the GarreFen setup, which can't be had here: the stand-in server hands it to the
' Download window, whose "Installa adesso" starts it (Mono runs a .NET program it is asked to open).
' It installs nothing: it says so and ends.
Module GarreFenSetup
    Sub Main()
        Console.WriteLine("GarreFen setup (stand-in): nothing to install.")
    End Sub
End Module
