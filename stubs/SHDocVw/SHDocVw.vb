' Stand-in for Internet Explorer's automation objects (COM, not on this machine): the tools
' create one and keep it beside their own WebBrowser control, calling none of its members.
Namespace SHDocVw
    Public Interface IWebBrowserApp
    End Interface

    Public Class InternetExplorerClass
        Implements IWebBrowserApp
    End Class

    Public Class InternetExplorer
        Inherits InternetExplorerClass
    End Class
End Namespace
