' Start program of the site. Debian's xsp4 stops at start on this machine (its Mono.Security
' lacks a TLS type it loads), so this hosts the site as xsp4 would: an ASP.NET application domain
' from System.Web.Hosting.ApplicationHost over the site folder, fed by an HttpListener that
' listens on 127.0.0.1 only. Usage: mono site/bin/Host.exe PORT SITEFOLDER
Module Host
    ''' <summary>
    ''' args(0) is the port and args(1) is the site folder. With fewer arguments, indexing throws
    ''' before anything starts. A port that is not a number throws at CInt only after the
    ''' application domain has been made.
    ''' </summary>
    Sub Main(ByVal args() As String)
        Dim root As String = IO.Path.GetFullPath(args(1))
        ' CreateApplicationHost makes a new application domain rooted at the folder and builds the
        ' Listener inside it, returning a proxy. So Run below executes in the site's domain. The
        ' Listener's assembly must load from the site's bin folder, which the usage path provides.
        Dim server As Listener = CType(ApplicationHost.CreateApplicationHost(GetType(Listener), "/", root), Listener)
        Console.WriteLine("Serving " & root & " at http://127.0.0.1:" & args(0) & "/")
        server.Run(CInt(args(0)))
    End Sub
End Module

' Lives in the site's application domain and hands each request to the ASP.NET runtime.
Public Class Listener
    Inherits MarshalByRefObject

    ''' <summary>
    ''' Nothing gives the remoting proxy an unlimited lease, so the Listener object is not
    ''' disconnected while Main sits inside Run.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Never returns. This thread only accepts requests and queues each one to the thread pool, so
    ''' a slow page does not hold up the next accept.
    ''' </summary>
    Public Sub Run(ByVal port As Integer)
        Dim http As New HttpListener()
        http.Prefixes.Add("http://127.0.0.1:" & port & "/")
        http.Start()
        Do
            Dim context As HttpListenerContext = http.GetContext()
            ' context is declared inside the loop body, so each lambda captures that iteration's
            ' own request. The worker request's constructor then reads the body on the pool
            ' thread.
            Threading.ThreadPool.QueueUserWorkItem(Sub() HttpRuntime.ProcessRequest(New ListenerWorkerRequest(context)))
        Loop
    End Sub
End Class

' Carries one HttpListener request into ASP.NET and its response back out.
Public Class ListenerWorkerRequest
    Inherits HttpWorkerRequest

    Private ReadOnly context As HttpListenerContext
    Private ReadOnly body As New IO.MemoryStream()

    ''' <summary>
    ''' Copies the whole request body into memory before ASP.NET sees the request. This lets
    ''' GetPreloadedEntityBody hand over all of it, and then ReadEntityBody has nothing left to
    ''' give.
    ''' </summary>
    Public Sub New(ByVal context As HttpListenerContext)
        Me.context = context
        context.Request.InputStream.CopyTo(body)
        ' Rewinds after the copy. ToArray does not need this, but the stream is left ready to read
        ' from the start.
        body.Position = 0
    End Sub

    Public Overrides Function GetUriPath() As String
        Return context.Request.Url.AbsolutePath
    End Function

    Public Overrides Function GetQueryString() As String
        ' Uri.Query keeps the leading '?', which ASP.NET does not expect in a query string. For
        ' example, '?ReturnUrl=%2fadmin' becomes 'ReturnUrl=%2fadmin'.
        Return context.Request.Url.Query.TrimStart("?"c)
    End Function

    Public Overrides Function GetRawUrl() As String
        Return context.Request.RawUrl
    End Function

    Public Overrides Function GetHttpVerbName() As String
        Return context.Request.HttpMethod
    End Function

    Public Overrides Function GetHttpVersion() As String
        Return "HTTP/" & context.Request.ProtocolVersion.ToString()
    End Function

    Public Overrides Function GetRemoteAddress() As String
        Return context.Request.RemoteEndPoint.Address.ToString()
    End Function

    Public Overrides Function GetRemotePort() As Integer
        Return context.Request.RemoteEndPoint.Port
    End Function

    Public Overrides Function GetLocalAddress() As String
        Return context.Request.LocalEndPoint.Address.ToString()
    End Function

    Public Overrides Function GetLocalPort() As Integer
        Return context.Request.LocalEndPoint.Port
    End Function

    Public Overrides Function GetAppPath() As String
        Return HttpRuntime.AppDomainAppVirtualPath
    End Function

    Public Overrides Function GetAppPathTranslated() As String
        Return HttpRuntime.AppDomainAppPath
    End Function

    Public Overrides Function GetFilePath() As String
        Return GetUriPath()
    End Function

    Public Overrides Function GetFilePathTranslated() As String
        Return MapPath(GetUriPath())
    End Function

    Public Overrides Function MapPath(ByVal virtualPath As String) As String
        ' Leading slashes are stripped before joining. Without the trim, Path.Combine would treat
        ' '/logins/x.aspx' as rooted and drop the site folder. With it, the path becomes
        ' SITEFOLDER/logins/x.aspx.
        Return IO.Path.Combine(HttpRuntime.AppDomainAppPath, virtualPath.TrimStart("/"c))
    End Function

    Public Overrides Function GetKnownRequestHeader(ByVal index As Integer) As String
        Return context.Request.Headers(GetKnownRequestHeaderName(index))
    End Function

    ''' <summary>
    ''' Headers ASP.NET knows by index are served by GetKnownRequestHeader. Only the others are
    ''' returned here, as name and value pairs, so no header is reported twice.
    ''' </summary>
    Public Overrides Function GetUnknownRequestHeaders() As String()()
        Dim headers As New List(Of String())
        For Each name As String In context.Request.Headers.AllKeys
            If GetKnownRequestHeaderIndex(name) < 0 Then headers.Add(New String() {name, context.Request.Headers(name)})
        Next
        Return headers.ToArray()
    End Function

    Public Overrides Function GetPreloadedEntityBody() As Byte()
        Return body.ToArray()
    End Function

    Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The whole body is preloaded, so no further bytes remain to read.
    ''' </summary>
    Public Overrides Function ReadEntityBody(ByVal buffer() As Byte, ByVal size As Integer) As Integer
        Return 0
    End Function

    Public Overrides Sub SendStatus(ByVal statusCode As Integer, ByVal statusDescription As String)
        context.Response.StatusCode = statusCode
        context.Response.StatusDescription = statusDescription
    End Sub

    Public Overrides Sub SendKnownResponseHeader(ByVal index As Integer, ByVal value As String)
        ' Known headers go out by name through the same path as the others, so the Content-Length
        ' rule below covers both.
        SendUnknownResponseHeader(GetKnownResponseHeaderName(index), value)
    End Sub

    Public Overrides Sub SendUnknownResponseHeader(ByVal name As String, ByVal value As String)
        ' Content-Length is not passed on. The listener response frames the body itself from what
        ' is written to its stream before EndOfRequest closes it.
        If name = "Content-Length" Then Return
        context.Response.Headers.Add(name, value)
    End Sub

    Public Overrides Sub SendResponseFromMemory(ByVal data() As Byte, ByVal length As Integer)
        context.Response.OutputStream.Write(data, 0, length)
    End Sub

    Public Overrides Sub SendResponseFromFile(ByVal filename As String, ByVal offset As Long, ByVal length As Long)
        Using file As IO.FileStream = IO.File.OpenRead(filename)
            ' The FileStream owns the handle and closes it on leaving the Using. The handle
            ' overload only borrows it.
            SendResponseFromFile(file.SafeFileHandle.DangerousGetHandle(), offset, length)
        End Using
    End Sub

    Public Overrides Sub SendResponseFromFile(ByVal handle As IntPtr, ByVal offset As Long, ByVal length As Long)
        ' ownsHandle False keeps this inner stream from closing a handle it was lent.
        Using file As New IO.FileStream(New Microsoft.Win32.SafeHandles.SafeFileHandle(handle, False), IO.FileAccess.Read)
            ' One buffer of length bytes, so length must fit in an Integer. A single Read fills it
            ' from offset, and only the bytes actually read are sent.
            Dim data(CInt(length) - 1) As Byte
            file.Position = offset
            SendResponseFromMemory(data, file.Read(data, 0, data.Length))
        End Using
    End Sub

    Public Overrides Sub FlushResponse(ByVal finalFlush As Boolean)
        context.Response.OutputStream.Flush()
    End Sub

    Public Overrides Sub EndOfRequest()
        ' Closing the listener response finishes the exchange with the client.
        context.Response.Close()
    End Sub
End Class
