' Stand-in for IIS Express: `iisexpress /path:<site folder> /port:<port>` serves the folder as the
' site root at http://localhost:<port>/ with the stand-in web server of stubs/WebHost, until stopped.
Module Program
    Sub Main(ByVal args() As String)
        Dim folder As String = "", port As Integer = 8080
        For Each arg As String In args
            If arg.StartsWith("/path:", StringComparison.OrdinalIgnoreCase) Then folder = arg.Substring(6)
            If arg.StartsWith("/port:", StringComparison.OrdinalIgnoreCase) Then port = CInt(arg.Substring(6))
        Next
        Dim server As New Microsoft.VisualStudio.WebHost.Server(port, "/", folder)
        server.Start()
        Console.WriteLine("IIS Express stand-in serving " & folder & " at http://localhost:" & port & "/")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
