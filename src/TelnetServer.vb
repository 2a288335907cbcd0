' Runs a one-client TCP server on a background thread and passes data to and from that client
' through two queues of byte arrays. The constructor stores the wanted address and port.
' StartListen picks a local IPv4 address, builds the listener and starts the worker thread on its
' first call. The worker then repeatedly listens, accepts one client and serves it until it drops.
' Callers enqueue outgoing data with Write or WriteBytes and drain incoming data with Read; the
' worker shares both queues, and each side holds the queue's SyncRoot lock while it adds or
' removes arrays.
Imports System
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text
Imports System.IO
Imports System.Net.NetworkInformation

Public Class TelnetServer

    ''' <summary>
    ''' Listener that the worker replaces with a fresh instance before each accept.
    ''' </summary>
    Dim ServerSocket As TcpListener     ' make a new socket to operate as a server

    ''' <summary>
    ''' The single accepted client; a new accept overwrites it.
    ''' </summary>
    Dim WithEvents ServerClientConn As TcpClient
    Dim ClientIPend As IPEndPoint   ' stores IP and Port of client
    ''' <summary>
    ''' Worker thread running TelnetServerTask; StartListen creates it only while this is Nothing.
    ''' </summary>
    Friend ClientSub As Threading.Thread

    Friend RemoteIPaddress As String = ""
    ''' <summary>
    ''' Held as a string and converted implicitly; it is set to -1 before any client connects and to
    ''' "" after a session ends.
    ''' </summary>
    Friend RemoteIPport As String = 23
    ''' <summary>
    ''' Overwritten by the constructor, and converted implicitly to an integer when a TcpListener is
    ''' built.
    ''' </summary>
    Friend MyServerPort As String = 5001
    Friend MyServerIP As System.Net.IPAddress
    Friend DesiredServerIP As String = ""
    ''' <summary>
    ''' The worker's loops run only while this is True.
    ''' </summary>
    Friend OKtoRun As Boolean = True
    ''' <summary>
    ''' While False, the worker stays in its teardown loop and does not listen; a running session
    ''' also ends.
    ''' </summary>
    Friend OKtoConnect As Boolean = True
    ''' <summary>
    ''' One-shot request: the worker clears it and closes the current client, then listens again.
    ''' </summary>
    Friend ForceReconnect As Boolean = False
    ''' <summary>
    ''' Message of the last failed listen or accept; cleared at the start of each attempt.
    ''' </summary>
    Friend ConnectionErrorText As String = ""
    Dim WithEvents ClientStream As NetworkStream
    Dim StartTime As Date = Now


    ''' <summary>
    ''' Received chunks, oldest first, never empty and capped at 20 by the worker.
    ''' </summary>
    Dim InQ As System.Collections.Queue
    ''' <summary>
    ''' Byte arrays waiting to be sent; the worker sends one array per pass of its session loop.
    ''' </summary>
    Dim OutQ As System.Collections.Queue


    ''' <summary>
    ''' Returns False when no client exists yet, and also when reading the property throws, because
    ''' leaving the Catch without a Return gives the default False.
    ''' </summary>
    Public Function Connected() As Boolean
        Try
            If ServerClientConn IsNot Nothing Then
                Return ServerClientConn.Client.Connected
            Else
                Return False
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Drains every queued chunk into b in arrival order. Example: queue {1,2} then {3}: b becomes
    ''' {1,2}, is resized to three slots, {3} is copied at index 2, and 3 is returned. With an empty
    ''' queue b is left as passed and 0 is returned.
    ''' </summary>
    Public Function Read(ByRef b() As Byte) As Integer
        Dim buflen As Integer = 0
        Try
            ' InQ is locked because the worker thread adds to it and trims it.
            SyncLock InQ.SyncRoot
                If InQ.Count > 0 Then
                    b = InQ.Dequeue()
                    buflen = b.Count
                End If
                While InQ.Count > 0
                    Dim bt() As Byte
                    bt = InQ.Dequeue()
                    Dim ia As Integer = b.Count
                    If b.Count > 0 And bt.Count > 0 Then
                        ReDim Preserve b(0 To b.Count + bt.Count - 1)
                        bt.CopyTo(b, ia)
                        buflen = b.Count
                    End If
                End While
            End SyncLock
        Catch ex As Exception
        End Try
        Return buflen
    End Function

    ''' <summary>
    ''' Incoming bytes are decoded as UTF-8, while Write(String) encodes outgoing text with code
    ''' page 1252.
    ''' </summary>
    Public Function Read(ByRef s As String) As Integer

        Try
            Dim b() As Byte
            ' Unlocked quick check only; the byte overload takes the lock before dequeuing.
            If InQ.Count > 0 Then
                Read(b)
                If b.Count > 0 Then
                    s = Encoding.UTF8.GetString(b, 0, b.Length)
                    Return b.Length
                Else
                    s = ""
                    Return 0
                End If
            Else
                s = ""
                Return 0
            End If
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Counts queued arrays, not bytes.
    ''' </summary>
    Public Function GetOutBufferCount() As Integer
        Try
            Return OutQ.Count
        Catch ex As Exception

        End Try
        Return 0
    End Function

    Public Function Write(ByRef s As String) As Boolean
        Dim b() As Byte
        Try
            ' Code page 1252, as the COM port writes text.
            b = Encoding.GetEncoding(1252).GetBytes(s)
            SyncLock OutQ.SyncRoot
                OutQ.Enqueue(b)
            End SyncLock
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Enqueues the caller's array itself, so that array should not be changed until it has been
    ''' sent.
    ''' </summary>
    Public Function WriteBytes(b() As Byte) As Boolean
        Try
            If b Is Nothing Then Return False
            SyncLock OutQ.SyncRoot
                OutQ.Enqueue(b)
            End SyncLock
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' The single byte goes into its own one-byte array and is sent by its own stream write.
    ''' </summary>
    Public Function Write(ByRef bt As Byte) As Boolean
        Dim b(0) As Byte
        Try
            b(0) = bt
            SyncLock OutQ.SyncRoot
                OutQ.Enqueue(b)
            End SyncLock
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Must be called before any client can connect. OKtoConnect is held False while the old
    ''' listener socket is closed, so the worker drops any session in its teardown loop; it is then
    ''' set True so the worker listens again. Returns False when no local IPv4 address is found,
    ''' because MyServerIP.ToString then throws.
    ''' </summary>
    Public Function StartListen() As Boolean

        Try
            Try
                If MyServerIP Is Nothing Then
                    MyServerIP = FindMyIPv4(DesiredServerIP)
                Else
                    MyServerIP = FindMyIPv4(DesiredServerIP)
                End If
            Catch ex As Exception
            End Try

            Dim ipstring As String = MyServerIP.ToString
            If ServerSocket Is Nothing Then
                ServerSocket = New TcpListener(MyServerIP, MyServerPort)
            End If
        Catch ex As Exception
            Return False
        End Try
        Try
            'Start Listen Server


            OKtoConnect = False
            If ServerSocket.Server IsNot Nothing Then

                ServerSocket.Server.Close()
                Thread.Sleep(200)
            End If

            ' Later calls reuse the thread already running.
            If ClientSub Is Nothing Then
                ClientSub = New Threading.Thread(AddressOf TelnetServerTask)
                ClientSub.Start()
            End If

        Catch ex As Exception
            Return False
        End Try

        OKtoConnect = True
        RemoteIPaddress = ""
        RemoteIPport = -1
        OKtoConnect = True
        StartTime = Now
        Return True  ' success
    End Function

    Public Function FindMyIPv4(ByVal hint As String) As System.Net.IPAddress
        Dim hosty As IPHostEntry
        hosty = Dns.GetHostEntry(Dns.GetHostName())
        Dim ipFoundv4 As IPAddress = Nothing
        Dim ipFound As IPAddress = Nothing

        For Each ipFound In hosty.AddressList
            If ipFound.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                ipFoundv4 = ipFound
                If ipFoundv4.ToString = hint.Trim Then Exit For
            End If

        Next
        Return ipFoundv4

    End Function

    ''' <summary>
    ''' StartTime is reset by StartListen and when the worker starts. The Double is narrowed to
    ''' Integer by rounding, so 12.6 seconds gives 13.
    ''' </summary>
    Public Function GetSecondsRunning() As Integer
        Return Now.Subtract(StartTime).TotalSeconds
    End Function

    '=================================================================
    Public Sub Close()
        ' Stops connections and the listener, which ends a wait in AcceptTcpClient; OKtoRun stays
        ' True so the worker thread keeps running in its teardown loop.
        Try
            OKtoConnect = False
            ' A blocked AcceptTcpClient then throws in the worker, which records the message,
            ' waits a second and then stays in its teardown loop until StartListen sets
            ' OKtoConnect again.
            ServerSocket.Stop()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Both queues must exist before Read, Write or the worker touch them.
    ''' </summary>
    Public sub new(IPadd as String, IPportNum As Integer)

        DesiredServerIP = IPadd
        MyServerPort = IPportNum
        InQ = New System.Collections.Queue
        OutQ = New System.Collections.Queue
    End sub

    Public Sub TelnetServerTask()

        Dim mycnt As Integer
        Dim mylogstring As String = ""
        Try
            StartTime = Now
            While OKtoRun

                Try
                    
                    ' Teardown loop: closes the listener and any client every 300 ms until a
                    ' caller allows connections again.
                    While (OKtoConnect = False) And OKtoRun
                        Try
                            ' Dispose of object
                            If Not (ServerSocket.Server Is Nothing) Then
                                If (ServerSocket.Server.Connected) Then
                                    ServerSocket.Server.Close()
                                    ServerSocket.Server.Shutdown(SocketShutdown.Both)
                                End If

                                ServerSocket.Stop()
                            End If

                            If Not (ServerClientConn Is Nothing) Then
                                If (ServerClientConn.Client.Connected) Then ServerClientConn.Close()
                            End If

                        Catch
                        End Try

                        Thread.Sleep(300)
                    End While

                    ' Listening happens only while both flags allow it.
                    If (OKtoConnect And OKtoRun) And Not (ServerSocket.Server Is Nothing) Then
                        ConnectionErrorText = ""
                        Try
                            Dim ipstring As String = MyServerIP.ToString

                            If ServerSocket Is Nothing Then
                                ServerSocket = New TcpListener(MyServerIP, MyServerPort)
                            Else
                                ' A new listener is built on every pass, so an old stopped one is
                                ' never reused. The last one is stopped first, which frees its port.
                                ServerSocket.Stop()
                                ServerSocket = New TcpListener(MyServerIP, MyServerPort)
                            End If
                            ' Both options are set before Start; ReuseAddress lets the new
                            ' listener bind the port that the stopped listener has just released.
                            ServerSocket.Server.SetSocketOption(SocketOptionLevel.Socket, _
                          SocketOptionName.ReuseAddress, True)
                            ServerSocket.Server.SetSocketOption(SocketOptionLevel.Socket, _
                          SocketOptionName.DontLinger, True)
                            ServerSocket.Start()
                            
                            mylogstring = ServerSocket.Server.LocalEndPoint.ToString()

                            ' AcceptTcpClient blocks until a client connects.
                            ServerClientConn = ServerSocket.AcceptTcpClient
                            
                            'Client must have connected to server.
                            'Move along and do something with the socket
                            If ServerClientConn.Connected Then
                                ' These values stay readable by callers until the session ends.
                                ClientIPend = CType(ServerClientConn.Client.RemoteEndPoint, IPEndPoint)
                                RemoteIPaddress = ClientIPend.Address.ToString()
                                RemoteIPport = ClientIPend.Port
                            End If

                        Catch ex As Exception
                            ' A second's pause before the outer loop tries to listen again.
                            ConnectionErrorText = ex.Message
                            Thread.Sleep(1000)

                        End Try

                    End If

                Catch ex As Exception
                    ' Master connection loop.
                    If InStr(ex.Message.ToString, "actively refused", CompareMethod.Text) > 0 Then
                        ' Matches on message text, so this wait happens only when the exception
                        ' message contains that phrase.
                        Thread.Sleep(2000)
                    End If

                End Try


                ' Still Nothing if no client has ever been accepted, and then the session is
                ' skipped.
                If Not ServerClientConn Is Nothing Then
                    '   WHILE the client is still connected then
                    '           do the data send work
                    While (ServerClientConn.Client.Connected And OKtoRun And OKtoConnect)

                        ' Each pass sends at most one queued array and then reads whatever has
                        ' arrived, so a backlog of N arrays needs N passes.
                        Try

                            ClientStream = ServerClientConn.GetStream

                            ' This part only executes once we have a clientstream available.
                            If (ClientStream.CanWrite And ClientStream.CanRead) Then

                                If Not OutQ Is Nothing Then
                                    SyncLock OutQ.SyncRoot
                                        ' The OutQ lock is held during the network write, so Write
                                        ' and WriteBytes callers wait until the send finishes.
                                        If OutQ.Count > 0 Then
                                            Try

                                                Dim sendbuf() As Byte ' this part works to send without any problem
                                                sendbuf = OutQ.Dequeue()  ' queue holds byte arrays
                                                If Not (sendbuf Is Nothing) Then
                                                    ClientStream.Write(sendbuf, 0, sendbuf.Length)
                                                End If

                                            Catch ex As Exception
                                                ' get out of here if we cannot send
                                                Try
                                                    ' A failed send closes the client and drops this
                                                    ' session.
                                                    ServerClientConn.Close()
                                                    Thread.Sleep(100)
                                                Catch ex1 As Exception

                                                End Try
                                            End Try
                                        End If
                                    End SyncLock
                                End If

                            End If
                            ' end of writing part.
                            ' Next part- READ Data 


                        Catch ex As Exception

                            ' *** we come in here if the client stream is not available (writable, readable)
                        End Try


                        ' A reset or closed client makes the read throw; the session then ends as
                        ' a failed send ends it, and the outer loop listens again.
                        Try
                            If ServerClientConn.Client.Connected Then
                                If ServerClientConn.Available > 0 Then
                                    ' If we have data , get all the data and put it into the Q For recieve.
                                    ' make the receive buffer safely big

                                    Dim rbuf(0 To (ServerClientConn.ReceiveBufferSize)) As Byte
                                    ' Asks the stream for exactly the bytes reported as waiting;
                                    ' rbuf has ReceiveBufferSize + 1 slots, because VB array
                                    ' bounds include the upper bound.
                                    Dim ak As Integer = ServerClientConn.Available

                                    ak = ClientStream.Read(rbuf, 0, ak)  'returns the number of bytes read.
                                    SyncLock InQ.SyncRoot
                                        If ak > 0 Then
                                            ' ToArray makes a copy, which is then cut to the bytes
                                            ' actually read. Example: ak = 5 gives mybuf(0 To 4).
                                            Dim mybuf() As Byte = rbuf.ToArray
                                            ReDim Preserve mybuf(0 To ak - 1) '  upper bound = bytes read - 1
                                            InQ.Enqueue(mybuf)
                                        End If
                                        ' Keeps at most 20 chunks: enqueuing a 21st drops the
                                        ' oldest one, so data is lost if Read is not called often
                                        ' enough.
                                        While (InQ.Count > 20)
                                            InQ.Dequeue()
                                        End While
                                    End SyncLock

                                Else    'no data waitng NOW
                                    ' No data waiting on socket for us.
                                End If
                            Else
                                mycnt = mycnt
                                ' Reached only if the socket drops between the loop test and this
                                ' check; a short pause follows.
                                Thread.Sleep(40)
                            End If
                        Catch ex As Exception
                            ServerClientConn.Close()
                        End Try

                        ' Debug
                        If ForceReconnect Then
                            ' The flag is cleared first, so one request closes exactly one
                            ' session.
                            ForceReconnect = False
                            ServerClientConn.Client.Close()
                            ServerClientConn.Close()
                        End If

                    End While
                End If

                Try
                    ' Clears the peer details so callers see no client between sessions.
                    RemoteIPaddress = ""
                    RemoteIPport = ""
                    If Not (ServerClientConn Is Nothing) Then
                        ServerClientConn.Close()
                    End If

                Catch ex As Exception

                End Try


            End While

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns the local host name as reported by the IP global properties.
    ''' </summary>
    Public Shared Function FindHostName() As String
        Dim adapters() As NetworkInterface = NetworkInterface.GetAllNetworkInterfaces
        Dim props = IPGlobalProperties.GetIPGlobalProperties
        Dim r As String = ""

        r = props.HostName

        Return r
    End Function

    ''' <summary>
    ''' Returns the text of every IPv4 address of this host in DNS list order, or an empty list if
    ''' it has none.
    ''' </summary>
    Public Shared Function FindMyIPv4List() As ArrayList
        Dim hosty As IPHostEntry
        hosty = Dns.GetHostEntry(Dns.GetHostName())
        Dim ipFound As IPAddress = Nothing
        Dim strAry As New ArrayList

        For Each ipFound In hosty.AddressList
            If ipFound.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                strAry.Add(ipFound.ToString)
            End If
        Next

        Return strAry

    End Function

End Class
