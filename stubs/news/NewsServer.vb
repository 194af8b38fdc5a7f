' Stand-in for the update-news server: serves the files beside it, index.html among them, on
' 127.0.0.1 (port 8080 unless given). Form1 reaches it as its proxy through http_proxy, so a request
' names the whole address, as in GET http://updates.example/index.html.

Public Module NewsServer

    Public Sub Main(ByVal args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, If(args.Length > 0, CInt(args(0)), 8080))
        listener.Start()
        Do
            Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim target As String = reader.ReadLine().Split(" "c)(1)
                Do While reader.ReadLine() <> ""
                Loop
                Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, New Uri(New Uri("http://localhost"), target).AbsolutePath.TrimStart("/"c))
                Dim found As Boolean = IO.File.Exists(file)
                Dim body As Byte() = If(found, IO.File.ReadAllBytes(file), Encoding.ASCII.GetBytes("Not Found"))
                Dim head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.0 " & If(found, "200 OK", "404 Not Found") & vbCrLf & "Content-Length: " & body.Length & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                stream.Write(body, 0, body.Length)
            End Using
        Loop
    End Sub
End Module
