Imports System.Net

''' <summary>
''' A small web site served on 127.0.0.1 for the tests: a page or file by path, with cookie, gzip
''' and held responses where a test asks for them.
''' </summary>
Public Class TestSite
    Implements IDisposable

    ''' <summary>
    ''' Keys are absolute request paths such as "/doc.txt"; a String value is sent as UTF-8 bytes
    ''' and a Byte() value is sent unchanged.
    ''' </summary>
    Public ReadOnly Pages As New Dictionary(Of String, Object) 'path -> String or Byte()
    Public ReadOnly Gzipped As New HashSet(Of String)
    Public ReadOnly Redirects As New Dictionary(Of String, String) 'path -> location
    ''' <summary>
    ''' Paths for the optional behaviours: SetsCookie answers with a session cookie, NeedsCookie
    ''' answers 404 without that cookie, and a GET of Held waits for Dispose or 15 seconds.
    ''' </summary>
    Public SetsCookie, NeedsCookie, Held As String 'paths
    Public HeldRequested As Boolean
    Public ReadOnly Url As String
    Private ReadOnly listener As New HttpListener
    Private ReadOnly release As New Threading.ManualResetEvent(False)

    Public Sub New()
        ' Port 0 makes the system pick a free port, which is read and then released so the
        ' HttpListener can take it over.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Url = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        listener.Prefixes.Add(Url)
        listener.Start()
        ' Accept loop: once Dispose closes the listener, GetContext throws, the exception is
        ' swallowed and IsListening ends the loop.
        Dim t As New Threading.Thread(Sub()
                                          While listener.IsListening
                                              Try
                                                  Dim context As HttpListenerContext = listener.GetContext()
                                                  ' Each request gets its own pool thread, so a held
                                                  ' request does not stall the others.
                                                  Threading.ThreadPool.QueueUserWorkItem(Sub() serve(context))
                                              Catch ex As Exception
                                              End Try
                                          End While
                                      End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub serve(ByVal context As HttpListenerContext)
        Dim path As String = context.Request.Url.AbsolutePath
        Dim response As HttpListenerResponse = context.Response
        If path = Held AndAlso context.Request.HttpMethod = "GET" Then
            HeldRequested = True
            release.WaitOne(15000)
        End If
        ' Redirects take precedence over Pages when a path is in both.
        If Redirects.ContainsKey(path) Then
            response.StatusCode = 302
            response.AddHeader("Location", Redirects(path))
        ElseIf Not Pages.ContainsKey(path) OrElse (path = NeedsCookie AndAlso context.Request.Cookies("session") Is Nothing) Then
            response.StatusCode = 404
        Else
            Dim body As Byte() = If(TypeOf Pages(path) Is String, Text.Encoding.UTF8.GetBytes(CStr(Pages(path))), CType(Pages(path), Byte()))
            If path = SetsCookie Then response.AppendCookie(New Cookie("session", "1", "/"))
            If Gzipped.Contains(path) Then
                Dim packed As New MemoryStream
                Using zip As New IO.Compression.GZipStream(packed, IO.Compression.CompressionMode.Compress)
                    zip.Write(body, 0, body.Length)
                End Using
                ' Read only after the Using block has closed the GZipStream, since closing it
                ' writes the gzip trailer.
                body = packed.ToArray
                response.AddHeader("Content-Encoding", "gzip")
            End If
            response.ContentType = If(path.EndsWith(".html"), "text/html; charset=utf-8", "application/octet-stream")
            ' A HEAD request gets the status and headers without the body.
            If context.Request.HttpMethod <> "HEAD" Then response.OutputStream.Write(body, 0, body.Length)
        End If
        response.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Release is set first so that a held request stops waiting.
        release.Set()
        listener.Close()
    End Sub
End Class
