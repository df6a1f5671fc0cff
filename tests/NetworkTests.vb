Imports System.Net
Imports System.Net.Sockets
Imports System.Collections.Concurrent

''' <summary>
''' Runs the network helpers against local servers. Winsock is tested against its own listener and a
''' raw TcpClient, ftpDeleteFile against a pyftpdlib child process, and GetWebResponse against an
''' HttpListener on a background task. Ports come from FreePort. Results crossing threads go through
''' a BlockingCollection or a task, each waited on with a ten-second limit.
''' </summary>
Public Class NetworkTests
    Private Shared Function FreePort() As Integer
        ' Port 0 lets the OS choose an unused port, which is read back and released for the caller
        ' to bind.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    <Fact>
    Public Sub WinsockDeliversEachMessageWithoutItsPrefix()
        MachineTests.UseWmiFile()
        Dim port = FreePort()
        ' ReceiveData comes from the BackgroundWorker's RunWorkerCompleted, on a pool thread.
        Dim got As New BlockingCollection(Of String)
        Dim listener As New Winsock()
        AddHandler listener.ReceiveData, Sub(ip, msg) got.Add(ip & "|" & msg)
        listener.StartListen(port)
        Dim item As String = Nothing
        ' The listener closes each connection once its message is read.
        Using raw As New TcpClient("127.0.0.1", port)
            ' One raw byte, 65 ("A" in ASCII), is sent without the prefix Winsock's own sender
            ' adds; a Read returning 0 shows the listener closed the connection after reading it.
            raw.GetStream().Write({65}, 0, 1)
            raw.ReceiveTimeout = 10000
            Assert.Equal(0, raw.GetStream().Read(New Byte(0) {}, 0, 1))
        End Using
        Assert.True(got.TryTake(item, 10000))
        Assert.Equal("127.0.0.1|A", item)
        ' A separate sending instance shows that the prefix SendData adds is removed before
        ' ReceiveData is raised.
        Dim sender As New Winsock()
        sender.SendData("127.0.0.1", port, "hello")
        Assert.True(got.TryTake(item, 10000))
        Assert.Equal("127.0.0.1|hello", item)
        ' A second message shows the listener keeps accepting after closing a connection.
        sender.SendData("127.0.0.1", port, "second")
        Assert.True(got.TryTake(item, 10000))
        Assert.Equal("127.0.0.1|second", item)
        ' Dispose frees the port.
        Dim idle As New Winsock(), idlePort = FreePort()
        idle.StartListen(idlePort)
        idle.Dispose()
        ' Binding the same port again only succeeds if Dispose stopped the listener.
        Dim again As New TcpListener(IPAddress.Any, idlePort)
        again.Start()
        again.Stop()
    End Sub

    <Fact>
    Public Sub FtpDeleteFileRemovesAnExistingFileOnly()
        Dim root = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "posutil-ftp-C-" & Guid.NewGuid().ToString("N"))).FullName
        File.WriteAllText(Path.Combine(root, "old.txt"), "x")
        Dim port = FreePort()
        ' Debian's python3-pyftpdlib, write access for one user, on loopback only.
        Dim server = Process.Start(New ProcessStartInfo("/usr/bin/python3",
            $"-m pyftpdlib -i 127.0.0.1 -p {port} -u posuser -P pospass -w -d ""{root}""") With {.UseShellExecute = False})
        Try
            ' Up to 100 tries 100 ms apart, about ten seconds, until a connect succeeds.
            For i = 1 To 100 ' wait until it listens
                Try
                    Using c As New TcpClient("127.0.0.1", port)
                    End Using
                    Exit For
                Catch ex As SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            Dim url = $"ftp://127.0.0.1:{port}/"
            Assert.True(ftpDeleteFile(url & "old.txt", "posuser", "pospass", 10000))
            Assert.False(File.Exists(Path.Combine(root, "old.txt")))
            ' Deleting a missing file throws WebException rather than returning False.
            Assert.Throws(Of WebException)(Function() ftpDeleteFile(url & "none.txt", "posuser", "pospass", 10000))
        Finally
            ' Waiting for exit after Kill ensures the server no longer holds the folder when it is
            ' deleted.
            server.Kill()
            server.WaitForExit()
            Directory.Delete(root, True)
        End Try
    End Sub

    <Fact>
    Public Sub WebResponsePostsAndGets()
        Dim port = FreePort()
        Dim web As New HttpListener()
        web.Prefixes.Add($"http://127.0.0.1:{port}/")
        web.Start()
        ' Answers the five requests with their method, path and body, the last in chunks, then closes.
        Dim server = Threading.Tasks.Task.Run(Sub()
                                                  For i = 1 To 5
                                                      Dim ctx = web.GetContext()
                                                      Dim body = New StreamReader(ctx.Request.InputStream).ReadToEnd()
                                                      Dim answer = Text.Encoding.UTF8.GetBytes(ctx.Request.HttpMethod & " " & ctx.Request.Url.AbsolutePath & " " & body)
                                                      ' Without keep-alive each connection closes after
                                                      ' its answer.
                                                      ctx.Response.KeepAlive = False
                                                      ' The fifth answer is chunked, with no
                                                      ' Content-Length, so the reader is checked on that
                                                      ' form too.
                                                      If i < 5 Then ctx.Response.ContentLength64 = answer.Length Else ctx.Response.SendChunked = True
                                                      ctx.Response.OutputStream.Write(answer, 0, answer.Length)
                                                      ctx.Response.Close()
                                                  Next
                                              End Sub)
        Try
            Dim url = $"http://127.0.0.1:{port}/page"
            ' Each POST closes its response, so the host's two connections are free again.
            For i = 1 To 3
                Assert.Equal("POST /page <a>1</a>", GetWebResponse(url, "<a>1</a>"))
            Next
            ' With no body argument a GET is sent; its body is empty, so the answer ends with a
            ' space.
            Assert.Equal("GET /page ", GetWebResponse(url))
            Assert.Equal("GET /page ", GetWebResponse(url))
            ' The server task ends after its fifth request; waiting confirms all five were served.
            Assert.True(server.Wait(10000))
            ' A port with no listener gives an empty string instead of an exception.
            Assert.Equal("", GetWebResponse($"http://127.0.0.1:{FreePort()}/"))
        Finally
            web.Close()
        End Try
    End Sub
End Class
