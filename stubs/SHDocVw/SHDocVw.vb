' Stand-in for Internet Explorer's automation objects (COM, not on this machine): the tools
' create one beside their own WebBrowser control and only quit it; no browser process is started.
Namespace SHDocVw
    Public Class InternetExplorerClass
        ''' <summary>Ends the browser process of this object.</summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class InternetExplorer
        Inherits InternetExplorerClass
    End Class
End Namespace
