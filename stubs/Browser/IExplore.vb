' Stand-in for the device's browser (IExplore.exe), opened on a banner click: plain. It reports the
' address it was given on its console, and appends it to the file named by BROWSER_LOG when set.
Module IExplore
    Sub Main(ByVal args() As String)
        Dim address As String = String.Join(" ", args)
        Console.WriteLine("IExplore.exe: " & address)
        If Environment.GetEnvironmentVariable("BROWSER_LOG") <> "" Then
            IO.File.AppendAllText(Environment.GetEnvironmentVariable("BROWSER_LOG"), address & Environment.NewLine)
        End If
    End Sub
End Module
