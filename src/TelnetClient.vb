Option Compare Text

Imports System.Net.Sockets
Imports System.Threading
Imports System.Net

Imports System.Net.NetworkInformation


Public Class TelnetClient

#Region " Variables and Properties"
    Dim ClientSocket As System.Net.Sockets.TcpClient
    Friend ClientSub As Threading.Thread
    Friend IPaddress As String = ""
    ''' <summary>
    ''' The port is kept as text and converted with CInt when connecting.
    ''' </summary>
    Friend IPport As String = 23
    Friend OKtoRun As Boolean = True
    Friend OKtoConnect As Boolean = True
    Friend DataOut As String ' latest block of data sent to SendData()
    Friend DataIn As String  ' latest block of data received via SendData()
    Friend ForceReconnect As Boolean = False
    Friend ConnectionErrorText As String = ""
    Private WithEvents ClientStream As NetworkStream

    Dim StartTime As DateTime = Now
    Private InQ As System.Collections.Queue
    Private OutQ As System.Collections.Queue


#End Region

#Region " Control Functions"

    Public Function Connected() As Boolean
        ' test if in socket (network) connection
        Try
            If ClientSocket Is Nothing = False Then
                Return ClientSocket.Connected
            Else
                Return False
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' If the queue is empty, b is left unchanged and 0 is returned.
    ''' </summary>
    Public Function Read(ByRef b() As Byte) As Integer
        ' return the number of bytes in a byte array taken from Input Queue
        ' return zero if no data in queue

        Try
            ' InQ is locked because the task thread adds to it and trims it.
            SyncLock InQ.SyncRoot
                If InQ.Count > 0 Then
                    b = InQ.Dequeue
                    Return b.Count
                End If
            End SyncLock
        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Bytes are decoded as UTF-8; an empty queue or empty block gives s = "" and 0.
    ''' </summary>
    Public Function Read(ByRef s As String) As Integer
        ' return the number of bytes in a System.Text Encoded String taken from Input Queue
        ' in the general Read routine of the radio objects the System.Text encoding and decoding is done separately in the code
        ' return zero if no data in queue

        Try
            Dim b() As Byte = Nothing
            SyncLock InQ.SyncRoot
                If InQ.Count > 0 Then b = InQ.Dequeue
            End SyncLock
            If b IsNot Nothing Then

                If b.Count > 0 Then
                    s = System.Text.Encoding.UTF8.GetString(b, 0, b.Length)
                    Return b.Count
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

    Public Function Write(ByRef s As String) As Boolean
        ' add s encoded in code page 1252, as the COM port writes it, as bytes to OutQ for transmit

        Try
            Dim b() As Byte = System.Text.Encoding.GetEncoding(1252).GetBytes(s)
            ' OutQ is locked because the task dequeues from it on its own thread.
            SyncLock OutQ.SyncRoot
                OutQ.Enqueue(b)
            End SyncLock
        Catch ex As Exception
        End Try
    End Function

    Public Function GetOutBufferCount() As Integer
        Try
            Return OutQ.Count
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function WriteBytes(ByRef b() As Byte) As Boolean
        ' add bytes to OutQ for transmit
        ' this function is a bit redundant, but leave for clean look

        Try
            SyncLock OutQ.SyncRoot
                OutQ.Enqueue(b)
            End SyncLock
        Catch ex As Exception
        End Try
    End Function

    Public Function ConnectTelnet(ByVal IPadd As String, ByVal IPportNum As Integer) As Boolean
        ' establish communication with ip address (string IPadd) and port number (integer (IPportNum)
        If (ClientSocket Is Nothing) = True Then
            Try
                ClientSocket = New TcpClient()
            Catch ex As Exception
                Return False
            End Try
        End If

        OKtoConnect = True
        IPaddress = IPadd
        IPport = CStr(IPportNum)

        ' The thread is started again only when it has ended (an address under 4 characters ends
        ' it). Otherwise later calls only change the address and flags, and a new address is used
        ' on the next reconnect.
        If (ClientSub Is Nothing) = True OrElse Not ClientSub.IsAlive Then
            Try
                ' This is a foreground thread, so it keeps the process alive until OKtoRun is set
                ' False.
                ClientSub = New Thread(AddressOf TelnetClientTask)
                ClientSub.Start()
            Catch ex As Exception
                Return False
            End Try
        End If

        Connect()
        Return True

    End Function

    Public Function GetSecondsRunning() As Integer
        ' Counts from the last Connect or task start, rounded to whole seconds.
        Return CInt(Now.Subtract(StartTime).TotalSeconds)
    End Function
 

    ''' <summary>
    ''' This only clears the flag; on its next pass the task sends what is still queued, then
    ''' closes the socket.
    ''' </summary>
    Public Sub Close()
        ' set flags to close connection
        Try
            OKtoConnect = False
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Connect()
        ' set flags to open connection
        Try
            OKtoConnect = True
            StartTime = Now
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only the queues are created here; no socket or thread exists until ConnectTelnet.
    ''' </summary>
    Public Sub New(ByVal IPadd As String, ByVal IPportNum As Integer)
        ' set IP address and port from class public instance
        IPaddress = IPadd
        IPport = CStr(IPportNum)
        InQ = New System.Collections.Queue
        OutQ = New System.Collections.Queue
    End Sub
#End Region

#Region " Connection and SendData Routines"

    Public Sub TelnetClientTask()
        ' test if IPaddress valid
        ' loop until OKtoRun set false:
        '       while OKtoConnect is false: close the socket if connected
        '       if OKtoConnect is true: reconnect using a new socket connection
        '       loop while connected:
        '              test if data to send from OutQ and send first item in queue
        '              if data received then add to InQueue and limit to last 20 items
        '              delay 40 ms
        '              if ForceReconnect then close the socket so that it is reconnected as above

        Dim BytesRead As Integer

        Try
            ' An address under 4 characters ends the task without connecting. ConnectTelnet starts
            ' another task for the next address.
            If IPaddress.Length < 4 Then
                Exit Sub
            End If
        Catch

        End Try


        Try
            StartTime = Now
            ' test if connected (physical connection)
            While (OKtoRun = True) ' -  loop until OKtoRun = FALSE

                Try
                    ' Test if OKtoConnect = false then disconnect the socket if physically connected and loop until OKtoConnect = TRUE
                    While (OKtoConnect = False) And (OKtoRun = True)
                        ' What was queued for this connection goes out before it closes, and
                        ' nothing is kept for the next one.
                        SyncLock OutQ.SyncRoot
                            Try
                                While OutQ.Count > 0 AndAlso ClientSocket.Connected
                                    Dim bytOut() As Byte = OutQ.Dequeue
                                    ClientStream.Write(bytOut, 0, bytOut.Length)
                                End While
                            Catch ex As Exception
                            End Try
                            OutQ.Clear()
                        End SyncLock
                        Try
                            If ClientSocket.Client Is Nothing = False Then
                                If ClientSocket.Connected = True Then ClientSocket.Close()
                            End If
                        Catch ex As Exception
                        End Try
                        ' Polls every 300 ms until Connect sets OKtoConnect again or OKtoRun is
                        ' cleared.
                        Thread.Sleep(300)
                    End While
                    ' do not try to reconnect if user has sent a close (disconnect flag)


                    ' reconnect the physical connection if OKtoConnect = TRUE. A socket closed before
                    ' its stream was taken has no Client left, and a new one is made all the same.
                    If (OKtoConnect = True) And (OKtoRun = True) Then
                        ConnectionErrorText = ""
                        Try
                            ' telnet is not connected or port dead so force a connect by using a new socket connection
                            ClientSocket = New TcpClient()
                            ClientSocket.Connect(IPaddress, CInt(IPport))
                            If ClientSocket.Client Is Nothing = False Then
                                ' Waits 1 s after a failed attempt so the outer loop does not
                                ' retry without pause.
                                If Not ClientSocket.Connected Then
                                    Thread.Sleep(1000)
                                End If
                            Else
                                Thread.Sleep(1000)
                            End If
                        Catch ex As Exception
                            ConnectionErrorText = ex.Message
                            Thread.Sleep(1000)
                        End Try

                    End If
                Catch ex As Exception
                    ' The exception text is compared, so the extra 2 s wait only happens when the
                    ' message contains that phrase.
                    If InStr(ex.Message.ToString(), "actively refused") > 0 Then Thread.Sleep(2000)
                End Try

                ' while connected - loop for all received and send data
                While (ClientSocket.Connected = True) And (OKtoRun = True) And (OKtoConnect = True)

                    ' A reset makes GetStream or the read throw; the socket is then closed, which ends
                    ' this loop, and the outer loop connects again.
                    Try
                        ClientStream = ClientSocket.GetStream()
                        If (ClientStream.CanWrite = True) And (ClientStream.CanRead = True) Then
                            ' send all data from output queue - OutQ
                            SyncLock OutQ.SyncRoot
                                ' if there are items in the queue, send them!
                                If OutQ Is Nothing = False Then
                                    If OutQ.Count > 0 Then
                                        Try
                                            ' Only one queued block is sent per pass, and each pass
                                            ' sleeps 40 ms, so at most about 25 blocks per second go
                                            ' out.
                                            Dim bytOut() As Byte = OutQ.Dequeue
                                            ClientStream.Write(bytOut, 0, bytOut.Length)
                                            DataOut = System.Text.Encoding.UTF8.GetString(bytOut, 0, bytOut.Length) ' temp test
                                        Catch ex As Exception
                                            Try
                                                ClientSocket.Close()
                                                Thread.Sleep(100)
                                            Catch ex2 As Exception
                                            End Try
                                        End Try
                                    End If
                                End If
                            End SyncLock
                        End If

                        If ClientSocket.Connected Then
                            ' read all available data from input queue - InQ
                            If ClientSocket.Available > 0 Then
                                ' VB array bounds are inclusive, so this holds ReceiveBufferSize + 1
                                ' bytes, while the Read below asks for at most ReceiveBufferSize.
                                Dim bytBuffer(ClientSocket.ReceiveBufferSize) As Byte
                                BytesRead = ClientStream.Read(bytBuffer, 0, ClientSocket.ReceiveBufferSize)
                                If BytesRead > 0 Then
                                    DataIn = System.Text.Encoding.UTF8.GetString(bytBuffer) ' temp test
                                    ' clip byte array to number of bytes actually read
                                    ReDim Preserve bytBuffer(BytesRead - 1)
                                    SyncLock InQ.SyncRoot
                                        InQ.Enqueue(bytBuffer)
                                        ' This While loop is to prevent data overflow, by reducing the incoming data to the latest picture
                                        While InQ.Count > 20
                                            InQ.Dequeue()
                                        End While
                                    End SyncLock
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ClientSocket.Close()
                    End Try
                    ' Closing here makes Connected false, which ends the inner loop so the outer
                    ' loop builds a fresh TcpClient.
                    If ForceReconnect Then
                        ForceReconnect = False
                        ClientSocket.Client.Close()
                        ClientSocket.Close()
                    End If

                    Thread.Sleep(40)

                End While
            End While
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Find My IP Number"


    Public Shared Function FindHostName() As String
        Dim allNI As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()
        Dim properties As IPGlobalProperties = IPGlobalProperties.GetIPGlobalProperties()
        Dim HostName As String = ""
        HostName = properties.HostName
        Return HostName


    End Function

    Public Shared Function FindMyIPv4List() As ArrayList
        Dim host As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName)
        Dim sArrayList As ArrayList = New ArrayList
        Dim clientIP As IPAddress = Nothing
        For Each clientIP In host.AddressList
            ' Only IPv4 (InterNetwork) addresses are kept, as strings, in the order DNS returns
            ' them.
            If clientIP.AddressFamily = AddressFamily.InterNetwork Then
                sArrayList.Add(clientIP.ToString)
            End If
        Next
        Return sArrayList
    End Function


#End Region


End Class
