' Stand-in for the device's browser (IExplore.exe), opened on a banner click or a link: plain. It
' reports the address it was given on its console, and appends it to the file named by BROWSER_LOG
' when set. The script IExplore.exe beside this file starts it from PATH.
Module IExplore
    Sub Main(ByVal args() As String)
        Dim address As String = String.Join(" ", args)
        Console.WriteLine("IExplore.exe: " & address)
        If Environment.GetEnvironmentVariable("BROWSER_LOG") <> "" Then
            IO.File.AppendAllText(Environment.GetEnvironmentVariable("BROWSER_LOG"), address & Environment.NewLine)
        End If
    End Sub
End Module
