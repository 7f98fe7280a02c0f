' Stand-in for the installer of a new BrireRix version: it only reports that it ran.
Module Installer
    Private Const MESSAGE As String = "installer stand-in ran"

    ''' <summary>Prints the message and, when STANDIN_LOG names a file, appends it there too.</summary>
    Sub Main()
        Console.WriteLine(MESSAGE)
        Dim logPath As String = Environment.GetEnvironmentVariable("STANDIN_LOG")
        If Not String.IsNullOrEmpty(logPath) Then
            IO.File.AppendAllText(logPath, MESSAGE & Environment.NewLine)
        End If
    End Sub
End Module
