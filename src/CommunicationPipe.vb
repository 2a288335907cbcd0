' Puts a serial port, a Telnet client and a Telnet server behind one set of connect, write, read
' and close calls, and each call branches on MyCommMethod. Callers set the port or host fields and
' pick the method with SetCommMethod, which closes the old link first. They then call ConnectPipe,
' which starts a 100 ms Windows Forms timer. The timer adds up TimeSinceOpen and copies the serial
' control lines into fields. Writes go straight to the chosen transport, or are queued with
' WriteSlow and sent one character at a time by repeated DoOutput calls. Most members catch every
' exception and return a default, so a failure shows only as a False, 0, empty or Nothing result.
Option Explicit On
Imports System
Imports System.ComponentModel
Imports System.Threading
Imports System.IO.Ports
Imports System.Data
Imports System.Net.Sockets


''' <summary>
''' Holds at most one serial port, one TelnetClient and one TelnetServer, and sends each call to
''' whichever one MyCommMethod selects.
''' </summary>
Public Class CommunicationPipe

    ''' <summary>
    ''' Values are 0, 1 and 2 in declaration order. Every Select Case below branches on them.
    ''' </summary>
    Enum CommunicationMethod As Integer
        COMport = 0
        TCPclient
        TCPserver
    End Enum
    ''' <summary>
    ''' Starts as COMport. Change it with SetCommMethod so the link that is open gets closed first.
    ''' </summary>
    Public MyCommMethod As CommunicationMethod = CommunicationMethod.COMport
    ''' <summary>
    ''' ConnectPipe and Close overwrite this with a short human-readable result. Nothing here reads
    ''' it back.
    ''' </summary>
    Public StatusText As String = ""
    ''' <summary>
    ''' Created in New but left disabled until ConnectPipe enables it. It is a Windows Forms timer,
    ''' so Tick only fires while a message loop is running.
    ''' </summary>
    Friend WithEvents GPtimer As Windows.Forms.Timer
    ''' <summary>
    ''' Seconds since the last ConnectPipe or Close. TimerTick adds Interval/1000 each tick, so 10
    ''' ticks at 100 ms make 1.0.
    ''' </summary>
    Friend TimeSinceOpen As Double = 0
    ''' <summary>
    ''' Created once in New and reused by every open. Shutdown sets it to Nothing, and nothing here
    ''' creates a new one.
    ''' </summary>
    Friend WithEvents RS232Port As SerialPort
    ''' <summary>
    ''' These five settings are what ConnectPipe passes to OpenThePort. The defaults give COM1 at
    ''' 9600 baud with 8 data bits, no parity and 1 stop bit.
    ''' </summary>
    Friend COMbaud As Integer = 9600
    Friend COMstop As Integer = 1
    Friend COMbits As Integer = 8
    Friend COMparity As String = "N"
    Friend COMport As String = "COM1"
    ''' <summary>
    ''' Copies of the port's control-line states. TimerTick refreshes them every 100 ms and forces
    ''' all five to False whenever the port is missing or closed.
    ''' </summary>
    Friend DsrHolding As Boolean = False
    Friend CdHolding As Boolean = False
    Friend CTSHolding As Boolean = False
    Friend DtrEnable As Boolean = False
    Friend RtsEnable As Boolean = False

    Friend MyTelnetClient As TelnetClient
    ''' <summary>
    ''' Within this class, HostIP and HostPort only appear in the status text and interface text.
    ''' </summary>
    Friend HostIP As String = ""
    Friend HostPort As Integer = 23
    ''' <summary>
    ''' Passed to the TelnetServer as its desired address, both when the server is created and when
    ''' it is reused in StartTheServer.
    ''' </summary>
    Friend ServerAddrHint As String = ""

    ''' <summary>
    ''' Queue of characters waiting for DoOutput. WriteSlow appends to the end, and DoOutput removes
    ''' from the front.
    ''' </summary>
    Private SlowOutputChars As New System.Text.StringBuilder


    Friend MyTelnetServer As TelnetServer
    Friend ErrorCount As Integer = 0

    ''' <summary>
    ''' The timer handler is attached here once. AddressOf on the parameterless TimerTick relies on
    ''' VB relaxed delegate conversion.
    ''' </summary>
    Public Sub New()
        RS232Port = New SerialPort
        GPtimer = New Windows.Forms.Timer()
        GPtimer.Interval = 100
        AddHandler GPtimer.Tick, AddressOf Me.TimerTick
    End Sub
    Public Sub SetCommMethod(ByVal cm As CommunicationMethod)
        Try
            ' Close runs while MyCommMethod still holds the old value, so it is the old transport
            ' that gets shut. Picking the current method again does nothing.
            If cm <> MyCommMethod Then
                Call Close()
                MyCommMethod = cm
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs once per 100 ms tick. It only reads state, except for the TimeSinceOpen counter.
    ''' </summary>
    Public Sub TimerTick()
        Try
            TimeSinceOpen += (GPtimer.Interval / 1000)
            ' Both the Nothing case and the closed case clear the flags, so a stale high line is
            ' never reported after the port goes away.
            If RS232Port IsNot Nothing Then
                If RS232Port.IsOpen Then
                    DsrHolding = RS232Port.DsrHolding
                    CdHolding = RS232Port.CDHolding
                    CTSHolding = RS232Port.CtsHolding
                    DtrEnable = RS232Port.DtrEnable
                    RtsEnable = RS232Port.RtsEnable
                Else
                    DsrHolding = False
                    CdHolding = False
                    CTSHolding = False
                    DtrEnable = False
                    RtsEnable = False
                End If
            Else
                DsrHolding = False
                CdHolding = False
                CTSHolding = False
                DtrEnable = False
                RtsEnable = False
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reports the chosen transport's own connected state. If an exception occurs, the function
    ''' falls off the end and returns False, the Boolean default.
    ''' </summary>
    Public Function Connected() As Boolean
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Return RS232Port.IsOpen
                Case CommunicationMethod.TCPclient
                    If MyTelnetClient IsNot Nothing Then
                        Return (MyTelnetClient.Connected)
                    Else
                        Return False
                    End If

                Case CommunicationMethod.TCPserver
                    If MyTelnetServer IsNot Nothing Then
                        Return (MyTelnetServer.Connected)
                    Else
                        Return False
                    End If
            End Select
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' True only in COMport mode with the port open. Both TCP modes always give False.
    ''' </summary>
    Public Function SerialConnected() As Boolean
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Return RS232Port.IsOpen
                Case CommunicationMethod.TCPclient
                    If MyTelnetClient IsNot Nothing Then
                        Return (False)
                    Else
                        Return False
                    End If

                Case CommunicationMethod.TCPserver
                    Return False

            End Select
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Only the COM and TCP-client branches make the result depend on success. The server branch
    ''' returns whatever StartTheServer returned.
    ''' </summary>
    Public Function ConnectPipe() As Boolean
        Dim result As Boolean = False
        Try
            StatusText = "" 'Clear the status text
            TimeSinceOpen = 0
            ' The timer is started before the outcome is known, so TimeSinceOpen counts from this
            ' call even when opening fails. Only Close disables the timer again.
            GPtimer.Enabled = True
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If OpenThePort(RS232Port, COMport, COMbaud, COMbits, COMstop, COMparity) Then
                        result = True
                        StatusText = "Connected to " & COMport
                    Else
                        StatusText = "Error. Cannot connect to :" & COMport
                    End If
                Case CommunicationMethod.TCPclient
                    If ConnectTelnetSocket() = False Then
                        StatusText = "Error. Cannot connect to server "
                    Else
                        result = True
                        StatusText = "Connected to server." & HostIP & ":" & HostPort
                    End If
                Case CommunicationMethod.TCPserver
                    result = StartTheServer()
                    ' This text is set whether or not the server started.
                    StatusText = "Server listening on" & HostIP & ":" & HostPort
            End Select
        Catch ex As Exception

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Tells both Telnet objects to stop through OKtoRun, closes the port, then drops all three
    ''' references. Afterwards, COM branches that use RS232Port without a Nothing check throw inside
    ''' their Try and return their defaults.
    ''' </summary>
    Public Function Shutdown()
        Try
            If MyTelnetClient IsNot Nothing Then
                MyTelnetClient.Close()
                MyTelnetClient.OKtoRun = False
            End If
            If MyTelnetServer IsNot Nothing Then
                MyTelnetServer.Close()
                MyTelnetServer.OKtoRun = False
            End If
            If RS232Port IsNot Nothing Then
                RS232Port.Close()
            End If
            MyTelnetClient = Nothing
            MyTelnetServer = Nothing
            RS232Port = Nothing

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Only the transport named by MyCommMethod is closed, and the result is always True. The
    ''' status is set to "Closed" before the closing is attempted.
    ''' </summary>
    Public Function Close() As Boolean
        Dim result As Boolean = True
        Try
            StatusText = "Closed"
            TimeSinceOpen = 0
            GPtimer.Enabled = False
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    RS232Port.Close()
                Case CommunicationMethod.TCPclient
                    If MyTelnetClient IsNot Nothing Then
                        MyTelnetClient.Close()
                    End If
                Case CommunicationMethod.TCPserver
                    If MyTelnetServer IsNot Nothing Then
                        MyTelnetServer.Close()
                    End If
            End Select
        Catch ex As Exception

        End Try
        Return result
    End Function

    ''' <summary>
    ''' COM mode reports SerialPort.BytesToWrite, and 0 when the port is missing or closed.
    ''' </summary>
    Function OutputCount() As Integer
        '--------------------------------------------------
        'Used to return the count of characters waiting to be output
        'IN the output buffer
        '--------------------------------------------------
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If (RS232Port IsNot Nothing AndAlso RS232Port.IsOpen) Then
                        Return RS232Port.BytesToWrite
                    Else
                        Return (0)
                    End If

                ' The TCP branches have no Nothing check. If no client or server exists yet, the
                ' exception is swallowed and the default 0 is returned.
                Case CommunicationMethod.TCPclient
                    Return MyTelnetClient.GetOutBufferCount
                Case CommunicationMethod.TCPserver
                    Return MyTelnetServer.GetOutBufferCount
            End Select
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Has no Try block, so exceptions reach the caller. The TCP modes always report space.
    ''' </summary>
    Function OutputSpaceAvailable() As Boolean
        Select Case MyCommMethod
            Case CommunicationMethod.COMport
                If (RS232Port IsNot Nothing AndAlso RS232Port.IsOpen) Then
                    ' Space means the driver's pending count is below its buffer size. For
                    ' example, with the .NET default WriteBufferSize of 2048, a count of 2047
                    ' still reports True.
                    Return (RS232Port.BytesToWrite < RS232Port.WriteBufferSize)
                Else
                    Return (False)
                End If

            Case CommunicationMethod.TCPclient
                Return True
            Case CommunicationMethod.TCPserver
                Return True
            Case Else
                Return False
        End Select
    End Function



    ''' <summary>
    ''' COM mode passes on WriteRS232string's result, which is False for an empty string or a closed
    ''' port. TCP modes return True once the call returns. An exception also ends in True.
    ''' </summary>
    Function Write(ByRef s As String) As Boolean
        '--------------------------------------------------
        'This function writes a string to the communication
        'Pipe that is compatible with the current communication 
        'method that was selected when the ConnectPipe 
        'function was called.
        '--------------------------------------------------
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Return WriteRS232string(s)
                Case CommunicationMethod.TCPclient
                    MyTelnetClient.Write(s)
                    Return True
                Case CommunicationMethod.TCPserver
                    Call MyTelnetServer.Write(s)
                    Return True
            End Select
        Catch ex As Exception
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Serial output sends the char as a one-character string through the port's encoding. The TCP
    ''' paths send the single byte built below.
    ''' </summary>
    Function Write(ByRef c As Char) As Boolean
        '--------------------------------------------------
        'This function writes a single charactor to the
        'communication pipe in a manner that's compatibile with
        'the selected communinication method.
        '--------------------------------------------------
        Try
            Dim s() As Byte
            ReDim s(0)
            ' The byte is built before the branch. A char code above 255 makes Convert.ToByte
            ' throw, so nothing is sent and control reaches the final Return True.
            s(0) = Convert.ToByte(c)
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If Not RS232Port.IsOpen Then Return False
                    RS232Port.Write(CStr(c))
                    Return True
                Case CommunicationMethod.TCPclient
                    MyTelnetClient.WriteBytes(s)
                    Return True
                Case CommunicationMethod.TCPserver
                    Call MyTelnetServer.WriteBytes(s)
                    Return True
            End Select

        Catch ex As Exception
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same routing as Write(Char) but with a raw byte. Unlike the Char overload, an exception or
    ''' an unmatched case returns False.
    ''' </summary>
    Function WriteByte(ByRef b As Byte) As Boolean
        '--------------------------------------------------
        'This function writes a single charactor to the
        'communication pipe in a manner that's compatibile with
        'the selected communinication method.
        '--------------------------------------------------
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If Not RS232Port.IsOpen Then Return False
                    RS232Port.Write(New Byte() {b}, 0, 1)
                    Return True
                Case CommunicationMethod.TCPclient
                    MyTelnetClient.WriteBytes(New Byte() {b})
                    Return True
                Case CommunicationMethod.TCPserver
                    ' The server is given the byte through its Write member, not WriteBytes as in
                    ' the client path.
                    Call MyTelnetServer.Write(b)
                    Return True
            End Select

        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Sends the first sz bytes of bt. If sz is larger than bt's length, the copy loop throws and
    ''' the function returns False.
    ''' </summary>
    Function WriteByteArray(ByRef bt() As Byte, ByRef sz As Integer) As Boolean
        '--------------------------------------------------
        'This function writes a byte array to the
        'communication pipe in a manner that's compatibile with
        'the selected communinication method.
        '--------------------------------------------------
        Try
            ' The copy exists for the TCP paths, which take a whole array. With sz = 3 and a
            ' 10-byte bt, b holds bt(0) to bt(2). With sz = 0, b is an empty array.
            Dim b(sz - 1) As Byte
            For i As Integer = 0 To sz - 1
                b(i) = bt(i)
            Next

            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If RS232Port.IsOpen Then
                        ' The serial path skips the copy and uses offset 0 and count sz on the
                        ' original array. A closed port drops out of the Select to Return False.
                        RS232Port.Write(bt, 0, sz)
                        Return True
                    End If
                Case CommunicationMethod.TCPclient
                    MyTelnetClient.WriteBytes(b)
                    Return True
                Case CommunicationMethod.TCPserver
                    Call MyTelnetServer.WriteBytes(b)
                    Return True
            End Select

        Catch ex As Exception
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Declared without a return type, so it returns True or False boxed as Object. Write(String)
    ''' converts it back to Boolean.
    ''' </summary>
    Function WriteRS232string(ByRef s As String)
        '--------------------------------------------------
        'This function writes a string to the RS-232 / comm port.
        '--------------------------------------------------
        Try
            ' Count is the LINQ character count. Because And does not short-circuit, both sides
            ' are evaluated, and a Nothing string throws and ends in False.
            If s.Count > 0 And RS232Port.IsOpen Then
                RS232Port.Write(s)
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The caller must size ba for everything waiting. If BytesToRead is larger than ba,
    ''' SerialPort.Read throws, which is caught and returns 0. The TCP server mode always returns 0.
    ''' </summary>
    Function Read(ByRef ba() As Byte) As Integer
        '--------------------------------------------------
        'This function reads the waiting bytes into the array
        'and returns the count of bytes read
        '--------------------------------------------------
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If RS232Port.IsOpen Then
                        Dim count As Integer = RS232Port.BytesToRead
                        If count > 0 Then
                            ' Returns the number requested, not the value Read reports.
                            RS232Port.Read(ba, 0, count)
                            Return count
                        Else
                            Return (0)
                        End If
                    Else
                        Return (0)
                    End If

                Case CommunicationMethod.TCPclient
                    Return MyTelnetClient.Read(ba)
                Case CommunicationMethod.TCPserver
                    Return 0

            End Select
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Fills s and returns the byte count, not the character count. For example, the two UTF-8
    ''' bytes C3 A9 give s = "é" but a result of 2.
    ''' </summary>
    Function Read(ByRef s As String) As Integer
        '--------------------------------------------------
        'This function reads a string from the communication pipe
        'and returns the count of bytes read
        '--------------------------------------------------
        Dim bt() As Byte
        Dim recs As Integer = 0
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If RS232Port.IsOpen Then
                        recs = RS232Port.BytesToRead
                        ' With nothing waiting, recs is 0 and this makes an empty array. Read then
                        ' copies nothing, and the recs > 0 test returns "" and 0.
                        ReDim bt(recs - 1)
                        RS232Port.Read(bt, 0, recs)
                        If recs > 0 Then
                            ' The bytes are decoded as UTF-8 here. This is separate from the code
                            ' page 1252 that OpenThePort sets for string writes.
                            s = (System.Text.Encoding.UTF8.GetString(bt, 0, bt.Count))
                            Return recs

                        Else
                            s = ""
                            Return (0)
                        End If
                    Else
                        s = ""
                        Return 0
                    End If

                Case CommunicationMethod.TCPclient
                    Return MyTelnetClient.Read(s)
                Case CommunicationMethod.TCPserver
                    Return 0

            End Select
        Catch ex As Exception
        End Try
        Return (0)
    End Function

    Function ReadString() As String
        '--------------------------------------------------
        'This function returns a string from the input buffers
        'In an order that's compatible with the comm method 
        '--------------------------------------------------
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Return ""
                Case CommunicationMethod.TCPclient
                    Return ""

                Case CommunicationMethod.TCPserver

            End Select
        Catch ex As Exception
        End Try
        Return ""
    End Function

    Function InputCount() As Integer
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Return 0
                Case CommunicationMethod.TCPclient
                    Return (0)
                Case CommunicationMethod.TCPserver

            End Select
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Builds a display label for the current link. A TCP-client label with HostPort 23 ends in
    ''' ":23". Server mode with no server object returns "".
    ''' </summary>
    Function InterfaceText() As String
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Return COMport
                Case CommunicationMethod.TCPclient
                    Return "TCP to " & HostIP & ":" & HostPort.ToString

                ' Once the server is connected, the label shows the remote endpoint. Otherwise it
                ' shows the listening port.
                Case CommunicationMethod.TCPserver
                    If MyTelnetServer IsNot Nothing Then
                        If MyTelnetServer.Connected Then
                            Return ("TCP server to " & MyTelnetServer.RemoteIPaddress & ":" & MyTelnetServer.RemoteIPport.ToString)
                        Else
                            Return ("TCP server on " & MyTelnetServer.MyServerPort.ToString & " not connected.")
                        End If
                    End If
            End Select
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Creates the server on first use. On later calls it reuses the object and updates only
    ''' DesiredServerIP before listening again. Any exception gives False.
    ''' </summary>
    Function StartTheServer() As Boolean
        Try
            If MyTelnetServer Is Nothing Then
                MyTelnetServer = New TelnetServer(ServerAddrHint, HostPortNumber)
            Else
                MyTelnetServer.DesiredServerIP = ServerAddrHint
            End If
            MyTelnetServer.StartListen()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Reuses an existing client object and calls ConnectTelnet on it each time. An exception from
    ''' ConnectTelnet is the only way this inner block returns False.
    ''' </summary>
    Function ConnectTelnetSocket() As Boolean
        '--------------------------------------------------
        'This function establishes a communication link
        'To a host
        '--------------------------------------------------
        Try
            If MyTelnetClient Is Nothing Then
                MyTelnetClient = New TelnetClient(HostIPaddress, HostPortNumber)
            End If
            Try
                Call MyTelnetClient.ConnectTelnet(HostIPaddress, HostPortNumber)
            Catch ex As Exception
                Return False
            End Try
            ' The client was assigned above if it was missing, so this normally reaches True. An
            ' exception outside the inner Try falls off the end and returns False.
            If MyTelnetClient Is Nothing Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Settings are applied to a closed port, because SerialPort rejects some changes while open. A
    ''' failure while setting them is swallowed, and the open below is still attempted.
    ''' </summary>
    Function OpenThePort(ByRef SerPort As SerialPort, ByVal COMnum As String, ByVal BaudRate As Integer, ByVal NumOfBits As Integer, _
                      ByVal stopbitnum As Integer, ByVal parity As String) As Boolean
        '--------------------------------------------------
        'This function opens the communication port.  It returns TRUE
        'if it is successful or false if an errot occurred.
        '--------------------------------------------------

        Try
            SerPort.Close()
            SerPort.PortName = COMnum
            SerPort.BaudRate = BaudRate
            ' Option Strict is off, so the integer becomes a StopBits value. 1 maps to
            ' StopBits.One and 2 to StopBits.Two.
            SerPort.StopBits = stopbitnum
            SerPort.DataBits = NumOfBits
            SerPort.Handshake = Handshake.None
            ' This Encoding assignment is replaced by code page 1252 further down, so string
            ' writes use 1252.
            SerPort.Encoding = System.Text.Encoding.Default
            ' The parity letter is case-insensitive. N, E, S and O are recognised, and any other
            ' letter, such as "M", falls back to None.
            If parity.ToUpper = "N" Then
                SerPort.Parity() = System.IO.Ports.Parity.None
            Else
                If (parity.ToUpper = "E") Then
                    SerPort.Parity() = System.IO.Ports.Parity.Even
                Else
                    If (parity.ToUpper = "S") Then
                        SerPort.Parity() = System.IO.Ports.Parity.Space
                    Else
                        If (parity.ToUpper = "O") Then
                            SerPort.Parity() = System.IO.Ports.Parity.Odd
                        Else
                            SerPort.Parity() = System.IO.Ports.Parity.None
                        End If
                    End If
                End If
            End If
            AddHandler SerPort.ErrorReceived, AddressOf RS232Port_ErrorReceived
            SerPort.WriteTimeout = 1000
            SerPort.Encoding = System.Text.Encoding.GetEncoding(1252)
            ' SetDTR and SetRTS only act on RS232Port while it is open. The port was just closed,
            ' so the lines are raised by the direct assignments after Open.
            SetDTR(True)
            SetRTS(True)
        Catch ex As Exception
        End Try

        Try
            ' The return value is True only after Open succeeds. A failure to open returns False.
            SerPort.Open()
            OpenThePort = True
            SerPort.RtsEnable = True
            SerPort.DtrEnable = True
        Catch ex As Exception
            Return (False)
        End Try

    End Function

    ''' <summary>
    ''' Count is always reset to 0 first. In COM mode, with no port or a closed port, the
    ''' two-element zero array comes back with Count 0.
    ''' </summary>
    Public Function GetComDataStream(ByRef Count As Integer) As Byte()
        Dim bt() As Byte = {0, 0}
        Dim bt2() As Byte
        Count = 0
        '----------------------------------------------------------------
        'This function returns a datastream in the form of a bye arrow from 
        'The selected communication port... based on the selected route
        'as in RS-232, TCP server or Telnet client
        'The array that is returned is always one longer than the byte Array returned.. and the last
        'entery is always = 0 to serve as a null character for strings
        '----------------------------------------------------------------
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Try
                        If RS232Port Is Nothing Then
                            Return bt
                        End If
                        If RS232Port.IsOpen = False Then
                            Return bt
                        End If
                        ' Reads one byte at a time until the driver reports nothing waiting. After
                        ' n bytes the array has n + 2 entries, index n is 0, and Count is n. For
                        ' example, two bytes give a four-element array.
                        Do While RS232Port.BytesToRead > 0
                            ReDim Preserve bt(Count + 2)
                            bt(Count) = CByte(RS232Port.ReadByte)
                            bt(Count + 1) = 0
                            Count += 1
                        Loop
                    Catch ex As Exception

                    End Try
                    Return bt
                Case CommunicationMethod.TCPclient
                    ' In the TCP modes the array comes from the transport's Read, and Count is its
                    ' full length. If nothing is read or no client exists, the function ends and
                    ' returns Nothing, not the zero array.
                    If MyTelnetClient Is Nothing = False Then
                        If MyTelnetClient.Read(bt2) > 0 Then
                            Count = bt2.Count
                            Return (bt2)
                        End If
                    End If
                Case CommunicationMethod.TCPserver
                    If MyTelnetServer.Read(bt2) > 0 Then
                        Count = bt2.Count
                        Return (bt2)
                    End If

            End Select
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Runs through the Handles clause and through the AddHandler in OpenThePort. It only writes
    ''' the error type to the console.
    ''' </summary>
    Private Sub RS232Port_ErrorReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs) Handles RS232Port.ErrorReceived
        Try
            Console.WriteLine(e.EventType)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing unless the port exists and is open. TimerTick overwrites the cached DtrEnable
    ''' from the port on its next tick anyway.
    ''' </summary>
    Friend Sub SetDTR(ByVal value As Boolean)
        '--------------------------------------------------
        'This function sets the DTR Enabled property of the RS-232 port
        'In a way that's watchdog compatible
        '--------------------------------------------------
        If RS232Port IsNot Nothing Then
            If RS232Port.IsOpen Then
                DtrEnable = value
                RS232Port.DtrEnable = value
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rules as SetDTR, applied to the RTS line and the cached RtsEnable.
    ''' </summary>
    Friend Sub SetRTS(ByVal value As Boolean)
        '--------------------------------------------------
        'This function sets the RTS Enabled property of the RS-232 port
        'In a way that's watchdog compatible
        '--------------------------------------------------
        If RS232Port IsNot Nothing Then
            If RS232Port.IsOpen Then
                RtsEnable = value
                RS232Port.RtsEnable = value
            End If
        End If
    End Sub
    ''' <summary>
    ''' Measures the gap between paced characters. It is started by the first DoOutput call and is
    ''' never stopped, only restarted.
    ''' </summary>
    Private OutputTimer As New Stopwatch
    ''' <summary>
    ''' Only queues the text. Nothing is sent until DoOutput is called repeatedly.
    ''' </summary>
    Public Sub WriteSlow(ByRef S As String)
        SlowOutputChars.Append(S)
    End Sub

    ''' <summary>
    ''' True once every queued character has been handed to Write. Bytes may still be pending in the
    ''' transport, which OutputCount reports for COM mode.
    ''' </summary>
    Public ReadOnly Property DoneWithSlowWrite As Boolean
        Get
            Return (SlowOutputChars.Length = 0)
        End Get
    End Property

    ''' <summary>
    ''' Must be polled. Each call sends at most one character, and only after more than 50 ms since
    ''' the last restart. If polled every 10 ms, "AB" goes out at about 60 and 120 ms.
    ''' </summary>
    Public Sub DoOutput()
        '-------------------------------------------------
        'Used with the output buffer... this method checks
        'the timer and writes one waiting character every 50 ms
        '--------------------------------------------------
        If OutputTimer.IsRunning = False Then OutputTimer.Start()
        ' The stopwatch keeps running while the queue is empty. After a long pause, the first
        ' queued character goes out on the very next call.
        If OutputTimer.ElapsedMilliseconds > 50 Then
            OutputTimer.Reset()
            OutputTimer.Start()
            If SlowOutputChars.Length > 0 Then
                ' Indexing the StringBuilder gives a Char, so the Write(Char) overload is used.
                ' The character is dropped from the queue even when that write fails.
                Write(SlowOutputChars(0))
                SlowOutputChars.Remove(0, 1)
            End If
        End If

    End Sub
End Class
