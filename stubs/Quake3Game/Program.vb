' Stand-in for the Quake III Arena game, which this machine lacks. It writes its working folder
' and its arguments as one line to standard output and appends that line to connect.log there.
Module Program

    Sub Main(ByVal args As String())
        Dim line As String = Directory.GetCurrentDirectory() & " " & String.Join(" ", args)
        Console.WriteLine(line)
        File.AppendAllText("connect.log", line & Environment.NewLine)
    End Sub

End Module
