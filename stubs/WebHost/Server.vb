' Stand-in for Microsoft.VisualStudio.WebHost.Server (Visual Studio's development web server).
' Debian's xsp4 does not load on this Mono (its TLS types are gone from Mono.Security), so the
' stand-in hosts the folder the way that server does: an ASP.NET application domain from
' System.Web.Hosting, fed by an HttpListener on the port and virtual path given.
Imports System.IO
Imports System.Net
Imports System.Web
Imports System.Web.Hosting

Namespace Microsoft.VisualStudio.WebHost
    Public Class Server
        Private ReadOnly _port As Integer
        Private ReadOnly _virtualPath As String
        Private ReadOnly _physicalPath As String
        Private _host As Host

        Public Sub New(ByVal port As Integer, ByVal virtualPath As String, ByVal physicalPath As String)
            _port = port
            _virtualPath = virtualPath
            _physicalPath = Path.GetFullPath(physicalPath.Replace("\", "/"))
        End Sub

        Public ReadOnly Property RootUrl As String
            Get
                Return "http://localhost:" & _port & _virtualPath
            End Get
        End Property

        Public Sub Start()
            ' The host's assembly must be found by the site's domain: it is copied to the site's bin.
            Dim bin As String = Path.Combine(_physicalPath, "bin")
            Directory.CreateDirectory(bin)
            Dim own As String = GetType(Host).Assembly.Location
            File.Copy(own, Path.Combine(bin, Path.GetFileName(own)), True)
            _host = CType(ApplicationHost.CreateApplicationHost(GetType(Host), _virtualPath, _physicalPath), Host)
            _host.Start(_port, _virtualPath, _physicalPath)
        End Sub

        Public Sub [Stop]()
            If _host IsNot Nothing Then _host.Stop()
            _host = Nothing
        End Sub
    End Class

    ''' <summary>Lives in the site's application domain and hands each request to ASP.NET.</summary>
    Public Class Host
        Inherits MarshalByRefObject
        Private _listener As HttpListener

        Public Overrides Function InitializeLifetimeService() As Object
            Return Nothing
        End Function

        Public Sub Start(ByVal port As Integer, ByVal virtualPath As String, ByVal physicalPath As String)
            _listener = New HttpListener()
            _listener.Prefixes.Add("http://localhost:" & port & virtualPath.TrimEnd("/"c) & "/")
            _listener.Start()
            Dim loop_ As New Threading.Thread(
                Sub()
                    Do While _listener.IsListening
                        Dim context As HttpListenerContext
                        Try
                            context = _listener.GetContext()
                        Catch ex As Exception
                            Exit Do
                        End Try
                        Threading.ThreadPool.QueueUserWorkItem(Sub() HttpRuntime.ProcessRequest(New WorkerRequest(context, virtualPath, physicalPath)))
                    Loop
                End Sub)
            loop_.IsBackground = True
            loop_.Start()
        End Sub

        Public Sub [Stop]()
            _listener.Stop()
        End Sub
    End Class

    Friend Class WorkerRequest
        Inherits HttpWorkerRequest
        Private ReadOnly _context As HttpListenerContext
        Private ReadOnly _virtualPath As String
        Private ReadOnly _physicalPath As String
        Private ReadOnly _body As Byte()
        Private ReadOnly _output As New MemoryStream()

        Public Sub New(ByVal context As HttpListenerContext, ByVal virtualPath As String, ByVal physicalPath As String)
            _context = context
            _virtualPath = virtualPath
            _physicalPath = physicalPath
            Using buffer As New MemoryStream()
                context.Request.InputStream.CopyTo(buffer)
                _body = buffer.ToArray()
            End Using
        End Sub

        Public Overrides Function GetUriPath() As String
            Return Uri.UnescapeDataString(_context.Request.Url.AbsolutePath)
        End Function
        Public Overrides Function GetFilePath() As String
            Return GetUriPath()
        End Function
        Public Overrides Function GetQueryString() As String
            Return _context.Request.Url.Query.TrimStart("?"c)
        End Function
        Public Overrides Function GetRawUrl() As String
            Return _context.Request.RawUrl
        End Function
        Public Overrides Function GetHttpVerbName() As String
            Return _context.Request.HttpMethod
        End Function
        Public Overrides Function GetHttpVersion() As String
            Return "HTTP/" & _context.Request.ProtocolVersion.ToString()
        End Function
        Public Overrides Function GetRemoteAddress() As String
            Return _context.Request.RemoteEndPoint.Address.ToString()
        End Function
        Public Overrides Function GetRemotePort() As Integer
            Return _context.Request.RemoteEndPoint.Port
        End Function
        Public Overrides Function GetLocalAddress() As String
            Return _context.Request.LocalEndPoint.Address.ToString()
        End Function
        Public Overrides Function GetLocalPort() As Integer
            Return _context.Request.LocalEndPoint.Port
        End Function
        Public Overrides Function GetAppPath() As String
            Return _virtualPath
        End Function
        Public Overrides Function GetAppPathTranslated() As String
            Return _physicalPath.TrimEnd("/"c) & "/"
        End Function
        Public Overrides Function GetFilePathTranslated() As String
            Return MapPath(GetFilePath())
        End Function
        Public Overrides Function MapPath(ByVal path As String) As String
            Dim rest As String = path.Substring(Math.Min(path.Length, _virtualPath.Length)).TrimStart("/"c)
            Return IO.Path.Combine(_physicalPath, rest)
        End Function
        Public Overrides Function GetKnownRequestHeader(ByVal index As Integer) As String
            Return _context.Request.Headers(GetKnownRequestHeaderName(index))
        End Function
        Public Overrides Function GetUnknownRequestHeaders() As String()()
            Dim list As New List(Of String())
            For Each name As String In _context.Request.Headers.AllKeys
                If GetKnownRequestHeaderIndex(name) < 0 Then list.Add(New String() {name, _context.Request.Headers(name)})
            Next
            Return list.ToArray()
        End Function
        Public Overrides Function GetPreloadedEntityBody() As Byte()
            Return _body
        End Function
        Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
            Return True
        End Function
        Public Overrides Sub SendStatus(ByVal statusCode As Integer, ByVal statusDescription As String)
            _context.Response.StatusCode = statusCode
            _context.Response.StatusDescription = statusDescription
        End Sub
        Public Overrides Sub SendKnownResponseHeader(ByVal index As Integer, ByVal value As String)
            SendUnknownResponseHeader(GetKnownResponseHeaderName(index), value)
        End Sub
        Public Overrides Sub SendUnknownResponseHeader(ByVal name As String, ByVal value As String)
            Select Case name.ToLowerInvariant()
                Case "content-length", "transfer-encoding", "keep-alive", "connection", "server", "date"
                Case "content-type"
                    _context.Response.ContentType = value
                Case Else
                    _context.Response.AppendHeader(name, value)
            End Select
        End Sub
        Public Overrides Sub SendResponseFromMemory(ByVal data As Byte(), ByVal length As Integer)
            _output.Write(data, 0, length)
        End Sub
        Public Overrides Sub SendResponseFromFile(ByVal filename As String, ByVal offset As Long, ByVal length As Long)
            Dim data As Byte() = File.ReadAllBytes(filename)
            _output.Write(data, CInt(offset), CInt(If(length < 0, data.Length - offset, length)))
        End Sub
        Public Overrides Sub SendResponseFromFile(ByVal handle As IntPtr, ByVal offset As Long, ByVal length As Long)
        End Sub
        Public Overrides Sub FlushResponse(ByVal finalFlush As Boolean)
        End Sub
        Public Overrides Sub EndOfRequest()
            _context.Response.ContentLength64 = _output.Length
            _output.WriteTo(_context.Response.OutputStream)
            _context.Response.Close()
        End Sub
    End Class
End Namespace
