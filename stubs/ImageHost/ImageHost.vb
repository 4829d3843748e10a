' Stand-in for the blog's image upload host, which this machine cannot reach: an HTTP server for
' the program's downloads. It listens on 127.0.0.1 only, on the port it is given, and is reached as
' the program's HTTP proxy, so each request names the whole URL (GET http://<host>/<path> HTTP/1.1).
' It answers with the file at <path> under the folder it is given, its bytes as stored, or 404.
' Usage: mono ImageHost.exe FOLDER PORT
Public Module ImageHost

    Sub Main(ByVal args() As String)
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(1)))
        listener.Start()
        Serve(listener, args(0))
    End Sub

    ' Answers each connection in turn, one request each, for as long as the listener runs.
    Public Sub Serve(ByVal listener As TcpListener, ByVal folder As String)
        Do
            Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim requestLine As String = reader.ReadLine()
                Do While reader.ReadLine() <> ""
                Loop
                If requestLine Is Nothing Then Continue Do
                Dim target As New Uri(New Uri("http://localhost/"), requestLine.Split(" "c)(1))
                Dim file As String = Path.Combine(folder, Uri.UnescapeDataString(target.AbsolutePath).TrimStart("/"c))
                Dim body() As Byte = Encoding.ASCII.GetBytes("Not Found")
                Dim status As String = "404 Not Found"
                If System.IO.File.Exists(file) Then
                    body = System.IO.File.ReadAllBytes(file)
                    status = "200 OK"
                End If
                Dim head() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                stream.Write(body, 0, body.Length)
            End Using
        Loop
    End Sub
End Module
