' Stand-in for the channel-list update site (www.channelupdates.example), which can't be had here.
' Serves the files under site/ beside this program by their URL path, 404 for a missing one,
' on port 8080 unless an argument gives another; it answers whatever host a request names,
' so the program reaches it through http_proxy.
Imports System.IO
Imports System.Net

Public Module Site
    Sub Main(ByVal args As String())
        Start(If(args.Length > 0, args(0), "8080"))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Function Start(ByVal port As String) As HttpListener
        Dim root = Path.Combine(Path.GetDirectoryName(GetType(Site).Assembly.Location), "site")
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://*:" & port & "/")
        listener.Start()
        Dim serving As New Threading.Thread(Sub() Serve(listener, root))
        serving.IsBackground = True
        serving.Start()
        Return listener
    End Function

    Sub Serve(ByVal listener As HttpListener, ByVal root As String)
        Do
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Dim file = Path.Combine(root, context.Request.Url.AbsolutePath.TrimStart("/"c))
            If IO.File.Exists(file) Then
                Dim data = IO.File.ReadAllBytes(file)
                context.Response.ContentLength64 = data.Length
                context.Response.OutputStream.Write(data, 0, data.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        Loop
    End Sub
End Module
