' Sends and receives one-shot text messages over TCP. SendData opens a fresh connection, prefixes
' the first entry of GetIPAddress and the separator "_/\_" to the text, and writes it as UTF-8.
' StartListen binds the port on all interfaces and accepts one connection; OnClientConnect passes
' it to WaitForData, whose single receive lands in OnDataReceived. That handler decodes the bytes,
' closes the connection, hands sender and text to a BackgroundWorker whose completion strips the
' prefix and raises ReceiveData, then closes and rebinds the listener through serverPort.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions

Public Class Winsock
    Implements IDisposable

    Private serverSocket As Socket
    Private clientSocket As New TcpClient
    Private serverPort As Int32
    Private strReceiveData As String = ""
    Private strSenderIP As String = ""
    Private objCallBack As AsyncCallback

    Public Sub SendData(ByVal serverIP As String, ByVal serverPort As Integer, ByVal message As String)
        ' A connected client is replaced, so every call opens a new connection for its one
        ' message.
        If clientSocket.Connected Then
            clientSocket.Close()
            clientSocket = New TcpClient
        End If

        ' IPAddress.Parse throws FormatException when serverIP is not a literal address; no host
        ' name lookup happens.
        clientSocket.Connect(System.Net.IPAddress.Parse(serverIP), serverPort)

        Dim ipAddress As ArrayList = GetIPAddress()

        ' Indexing an empty list here throws, so GetIPAddress must return at least one entry.
        message = ipAddress(0) & "_/\_" & message
        Dim serverStream As NetworkStream = clientSocket.GetStream
        Dim outStream As Byte() = System.Text.Encoding.UTF8.GetBytes(message)

        serverStream.Write(outStream, 0, outStream.Length)
    End Sub

    Public Sub StartListen(ByVal port As Int32)
        serverPort = port
        Try
            serverSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            serverSocket.Bind(New IPEndPoint(IPAddress.Any, serverPort))
            ' A backlog of one suits the accept-one, then rebind cycle in OnDataReceived.
            serverSocket.Listen(1)
            serverSocket.BeginAccept(New AsyncCallback(AddressOf OnClientConnect), Nothing)
        Catch ex As SocketException
            Throw (ex)
        End Try
    End Sub

    Private Sub OnClientConnect(ByVal asyn As IAsyncResult)
        Dim acceptedSocket As Socket
        Try
            acceptedSocket = serverSocket.EndAccept(asyn)
        Catch ex As ObjectDisposedException
            ' Dispose closed the listener while it waited.
            Return
        End Try
        WaitForData(acceptedSocket)
    End Sub

    Private Sub WaitForData(ByVal socket As Socket)
        Try
            ' The callback delegate is built once and reused for every later receive.
            If objCallBack Is Nothing Then objCallBack = New AsyncCallback(AddressOf OnDataReceived)
            Dim theSocPkt As New SocketPacket(socket)
            ' Only one receive is started per connection, so at most 1024 bytes of a message are
            ' read.
            socket.BeginReceive(theSocPkt.dataBuffer, 0, theSocPkt.dataBuffer.Length, SocketFlags.None, objCallBack, theSocPkt)
        Catch ex As SocketException
            Throw (ex)
        End Try
    End Sub

    Private Class SocketPacket
        Public dataBuffer As Byte()
        Public thisSocket As Socket

        Public Sub New(ByVal socket As Socket)
            ' The VB bound 1023 gives a 1024-byte buffer.
            dataBuffer = New Byte(1023) {}
            thisSocket = socket
        End Sub
    End Class


    Private Sub OnDataReceived(ByVal asyn As IAsyncResult)
        Dim theSocPkt As SocketPacket = asyn.AsyncState
        Try
            Dim iRx As Integer = theSocPkt.thisSocket.EndReceive(asyn)
            ' The VB bound is the last index, so this holds iRx + 1 chars; only the decoded ones are kept.
            Dim chars As Char() = New [Char](iRx) {}
            Dim d As Decoder = System.Text.Encoding.UTF8.GetDecoder()
            ' UTF-8 yields no more chars than bytes, so charLen never exceeds iRx and fits in
            ' chars.
            Dim charLen As Int32 = d.GetChars(theSocPkt.dataBuffer, 0, iRx, chars, 0)
            strReceiveData = New [String](chars, 0, charLen)
            ' The sender address is read before Close, because a closed socket no longer reports
            ' its remote endpoint.
            strSenderIP = CType(theSocPkt.thisSocket.RemoteEndPoint, IPEndPoint).Address.ToString()
            theSocPkt.thisSocket.Close()
            ' Each message gets its own worker, which carries its sender and text to
            ' RunWorkerCompleted. One shared worker may still be busy when the next message comes.
            Dim worker As New System.ComponentModel.BackgroundWorker
            AddHandler worker.DoWork, Sub(sender, e) e.Result = e.Argument
            AddHandler worker.RunWorkerCompleted, AddressOf worker_RunWorkerCompleted
            worker.RunWorkerAsync(New String() {strSenderIP, strReceiveData})
            ' The listener is closed and restarted on the stored port so the next sender can
            ' connect.
            serverSocket.Close()
            StartListen(serverPort)
        Catch ex As SocketException
            ' A connection reset by the peer is ignored.
            If ex.ErrorCode = SocketError.ConnectionReset Then Return
            Throw (ex)
        End Try
    End Sub

    Event ReceiveData(ByVal senderIP As String, ByVal message As String)

    Private Sub worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Dim received As String() = e.Result
        ' The pattern escapes the backslash, so it matches the literal separator; "A_/\_hi" splits
        ' into "A" and "hi", giving "hi".
        Dim arrData As String() = Regex.Split(received(1), "_/\\_")
        Dim message As String
        If arrData.Length > 1 Then
            message = arrData(1)
        Else
            ' Text without the separator is passed on whole.
            message = received(1)
        End If
        ' The reported sender is the connection's remote address, not the prefix written by
        ' SendData.
        RaiseEvent ReceiveData(received(0), message)
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Frees the port and ends the accept that waits on it.
                If serverSocket IsNot Nothing Then serverSocket.Close()
                clientSocket.Close()
            End If
        End If
        ' The flag is set even when disposing is False, so later calls do nothing.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region
End Class
