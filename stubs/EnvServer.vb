' Stand-in for the server that the launcher talks to: it serves envlist.ini from its data folder and
' answers the handshake that Functions.StartStandalone sends before it runs Java.
' Usage: EnvServer.exe [port, 8765 when none] [data folder, stubs/server when none]
Public Module Program

    Private ReadOnly rnd As New Random()

    Public Sub Main(args As String())
        Dim port As String = If(args.Length > 0, args(0), "8765")
        Dim folder As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "server"))
        Dim listener As New HttpListener()
        listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", port))
        listener.Start()
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim request As HttpListenerRequest = context.Request
            Console.WriteLine(request.RawUrl)
            Dim body As Byte() = Nothing
            If request.Url.AbsolutePath = "/DravonexJWS/WEB_IDXL024" Then
                If request.QueryString("QUARINO") = "THIS_IS_QUARINO" Then
                    body = Encoding.UTF8.GetBytes(Encode("QUARINO_IS_NO_1"))
                End If
            Else
                Dim file As String = Path.Combine(folder, request.Url.AbsolutePath.TrimStart("/"c))
                If request.Url.AbsolutePath.Length > 1 AndAlso IO.File.Exists(file) Then
                    body = IO.File.ReadAllBytes(file)
                End If
            End If
            If body Is Nothing Then
                context.Response.StatusCode = 404
            Else
                context.Response.OutputStream.Write(body, 0, body.Length)
            End If
            context.Response.Close()
        Loop
    End Sub

    ' The handshake's encoding: Base64 of the UTF-8 text, one filler character before each Base64
    ' character, and two filler characters at the front and two at the end.
    Private Function Encode(text As String) As String
        Dim sb As New StringBuilder(Filler() & Filler())
        For Each c As Char In Convert.ToBase64String(Encoding.UTF8.GetBytes(text))
            sb.Append(Filler()).Append(c)
        Next
        Return sb.Append(Filler()).Append(Filler()).ToString()
    End Function

    Private Function Filler() As Char
        Return ChrW(AscW("a"c) + rnd.Next(26))
    End Function
End Module
