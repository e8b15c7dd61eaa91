' Stand-in for the update server http://app.updates.example/up_req, which can't be had here. It
' listens on 127.0.0.1 only and answers a GET of a path ending in /up_req with the definitions
' file named on its command line, read afresh for each request. The program reaches it as a
' proxy (http_proxy), so its request line carries the whole URL.
Public Module UpdateServer
    ''' <summary>
    ''' UpdateServer.exe port definitions_file
    ''' </summary>
    Sub Main(ByVal args As String())
        Start(CInt(args(0)), args(1))
        Console.WriteLine("Update server stand-in on 127.0.0.1:" & args(0) & " serving " & args(1))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Starts serving on a background thread; port 0 takes a free port, which the listener's
    ''' LocalEndpoint tells. Stopping the listener ends the thread.
    ''' </summary>
    Public Function Start(ByVal port As Integer, ByVal definitions_file As String) As Net.Sockets.TcpListener
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, port)
        listener.Start()
        Dim server_thread As New Threading.Thread(Sub() Serve(listener, definitions_file))
        server_thread.IsBackground = True
        server_thread.Start()
        Return listener
    End Function

    Private Sub Serve(ByVal listener As Net.Sockets.TcpListener, ByVal definitions_file As String)
        Do
            Dim client As Net.Sockets.TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch ex As Exception
                Return
            End Try
            Try
                Using client
                    Dim stream As Net.Sockets.NetworkStream = client.GetStream()
                    Dim reader As New IO.StreamReader(stream, Text.Encoding.ASCII)
                    Dim request_line() As String = (reader.ReadLine() & "  ").Split(" "c)
                    Do While reader.ReadLine() <> ""
                    Loop
                    Dim status As String = "404 Not Found"
                    Dim body() As Byte = New Byte() {}
                    If request_line(0) = "GET" AndAlso request_line(1).EndsWith("/up_req") Then
                        status = "200 OK"
                        body = IO.File.ReadAllBytes(definitions_file)
                    End If
                    Console.WriteLine(String.Join(" ", request_line).Trim() & " -> " & status)
                    Dim head() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: text/xml" & vbCrLf & _
                                                                      "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                    stream.Write(head, 0, head.Length)
                    stream.Write(body, 0, body.Length)
                End Using
            Catch ex As Exception
                Console.WriteLine("Request failed: " & ex.Message)
            End Try
        Loop
    End Sub
End Module
