''' <summary>
''' Stand-in for the announcement web server (updates.example), which cannot be had here: it
''' answers each GET with the file from one folder that the last segment of the request's path
''' names, or 404. The program reaches it through http_proxy, so requests come in the absolute form
''' a proxy gets. Usage: UpdateServer.exe PORT FOLDER, listening on 127.0.0.1.
''' </summary>
Public Module UpdateServer

    Public Sub Main(ByVal args As String())
        Start(CInt(args(0)), args(1))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Listens at the port (0 takes a free one) and serves on a background thread until the
    ''' returned listener is stopped.
    ''' </summary>
    Public Function Start(ByVal port As Integer, ByVal folder As String) As Net.Sockets.TcpListener
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, port)
        listener.Start()
        Dim worker As New Threading.Thread(Sub() Serve(listener, folder))
        worker.IsBackground = True
        worker.Start()
        Return listener
    End Function

    Private Sub Serve(ByVal listener As Net.Sockets.TcpListener, ByVal folder As String)
        Try
            Do
                Using client = listener.AcceptTcpClient(), stream = client.GetStream()
                    Dim reader As New IO.StreamReader(stream)
                    Dim target As String = reader.ReadLine().Split(" "c)(1)
                    Do While reader.ReadLine() <> ""
                    Loop
                    Dim file As String = IO.Path.Combine(folder, target.Substring(target.LastIndexOf("/"c) + 1))
                    Dim status As String = "200 OK"
                    Dim body As Byte() = {}
                    If IO.File.Exists(file) Then body = IO.File.ReadAllBytes(file) Else status = "404 Not Found"
                    Dim head As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                    stream.Write(head, 0, head.Length)
                    stream.Write(body, 0, body.Length)
                End Using
            Loop
        Catch ex As Exception
            ' The listener was stopped, or a client broke off: serving ends without taking the
            ' process down.
        End Try
    End Sub
End Module
