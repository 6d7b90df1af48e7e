' UpdateServer: a stand-in of the program's update server (the real one can't be had here), for runs and tests.
' It serves the files of one folder over plain HTTP on 127.0.0.1 and answers the requests the program
' makes through a proxy (absolute URLs, any host): GET http://host/download/UPD/LastVer.txt gives
' <folder>/download/UPD/LastVer.txt, or 404 when that file is not there.
' Run:  mono UpdateServer.exe <folder> [port]   then start the program with http_proxy=http://127.0.0.1:<port>/
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Public Module UpdateServer

    Sub Main(ByVal args As String())
        Dim l As TcpListener = Start(args(0), If(args.Length > 1, CInt(args(1)), 0))
        Console.WriteLine("UpdateServer: http://127.0.0.1:" & CType(l.LocalEndpoint, IPEndPoint).Port & "/ serves " & Path.GetFullPath(args(0)))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Listens on 127.0.0.1:port (0 takes a free port, read it from LocalEndpoint) and answers one
    ''' request per connection on a background thread until the listener is stopped.
    ''' </summary>
    Public Function Start(ByVal folder As String, ByVal port As Integer) As TcpListener
        Dim l As New TcpListener(IPAddress.Loopback, port)
        l.Start()
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              Do
                                                  Using c As TcpClient = l.AcceptTcpClient()
                                                      Try
                                                          Answer(c.GetStream(), folder)
                                                      Catch ex As IOException
                                                          ' The client left before the whole answer was sent (it only wanted the length).
                                                      End Try
                                                  End Using
                                              Loop
                                          Catch ex As Exception
                                              ' The listener was stopped.
                                          End Try
                                      End Sub)
        t.IsBackground = True
        t.Start()
        Return l
    End Function

    Private Sub Answer(ByVal s As NetworkStream, ByVal folder As String)
        Dim r As New StreamReader(s)
        Dim url As String = r.ReadLine().Split(" "c)(1)
        Do While r.ReadLine() <> ""
        Loop
        Dim file As String = Path.Combine(folder, Uri.UnescapeDataString(New Uri(New Uri("http://localhost/"), url).AbsolutePath).TrimStart("/"c))
        Dim body() As Byte = If(IO.File.Exists(file), IO.File.ReadAllBytes(file), New Byte() {})
        Dim head() As Byte = Text.Encoding.ASCII.GetBytes(If(IO.File.Exists(file), "HTTP/1.1 200 OK", "HTTP/1.1 404 Not Found") & vbCrLf &
            "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        s.Write(head, 0, head.Length)
        s.Write(body, 0, body.Length)
    End Sub

End Module
