' Stand-in for the web, which these machines cannot reach: a small HTTP server on this machine.
' A request sent to it, as a proxy (http_proxy) or directly, is answered with the file
' <folder>/<host>/<path>, index.html for a folder, and 404 for anything else.
' Usage: mono webserver.exe <folder> <port>
Public Module webserver

    Public Sub Main(ByVal args As String())
        Serve(args(0), CInt(args(1)))
    End Sub

    ''' <summary>
    ''' Answers requests one after another until the process ends.
    ''' </summary>
    Public Sub Serve(ByVal folder As String, ByVal port As Integer)
        Dim listener As New System.Net.HttpListener()
        ' A proxied request names the site asked for in its Host header, so every host is taken.
        listener.Prefixes.Add("http://*:" & port & "/")
        listener.Start()
        Do
            Dim context As System.Net.HttpListenerContext = listener.GetContext()
            Dim url As Uri = context.Request.Url
            Dim file As String = System.IO.Path.Combine(folder, url.Host, Uri.UnescapeDataString(url.AbsolutePath).TrimStart("/"c))
            If System.IO.Directory.Exists(file) Then
                file = System.IO.Path.Combine(file, "index.html")
            End If
            Try
                If System.IO.File.Exists(file) Then
                    Dim data As Byte() = System.IO.File.ReadAllBytes(file)
                    context.Response.ContentLength64 = data.Length
                    context.Response.OutputStream.Write(data, 0, data.Length)
                Else
                    context.Response.StatusCode = 404
                End If
                context.Response.Close()
            Catch ex As Exception
                ' A client that hung up takes nothing; the next request is served.
            End Try
        Loop
    End Sub

End Module
