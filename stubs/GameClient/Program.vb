' Stand-in for the game client DragonZalnorio.bin, which can't be had here. It plays no game: it
' only records in GameStarted.txt, in its own folder, that it was started and with which arguments.
Module Program

    Sub Main(ByVal args As String())
        Dim log As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GameStarted.txt")
        System.IO.File.AppendAllText(log, Now() & " : started " & String.Join(" ", args) & vbNewLine)
    End Sub

End Module
