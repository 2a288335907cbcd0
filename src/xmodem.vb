' Runs XMODEM file transfers over a link the class does not own: incoming bytes are pushed in
' through NewCharIn into the shared BytesIn queue, and outgoing bytes leave through writer
' delegates the host assigns. Sending runs on a background thread started by SendBytes, which
' waits for the receiver's "C" or NAK, then startTrans frames 128- or 1024-byte blocks with a
' checksum or CRC-16, resends each until ACKed and ends with EOT. Receiving is the blocking
' XModemReceive, which checks each block's number, complement and check value and gathers the data
' into a byte array. Both directions use the same xbuff, bufsz and counter fields, and
' CancelTransfer stops either loop.
Imports System.Threading
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Public Class Xmodem

    ''' <summary>
    ''' Cap on queued incoming bytes, enforced in NewCharIn.
    ''' </summary>
    Private Const MAX_BYTE_BUFF As Integer = 200000
    Private Const XMODEM_RESPONSE_TIMEOUT As Integer = 2   'time to wait for an expected response, in seconds
    Friend BytesIn As List(Of Byte)
    Friend TransferInProgress As Boolean = False
    Friend TotalBytesIn As Integer = 0
    Friend TotalBytesOut As Integer = 0
    Friend TotalConnectionAttempts As Integer = 0
    Friend TotalBlocksSent As Integer = 0
    Friend TotalBlockErrors As Integer = 0
    Friend TotalNAKcount As Integer = 0
    ''' <summary>
    ''' StatusText and ProtocolText are rewritten by the sending thread at each stage of the
    ''' transfer.
    ''' </summary>
    Friend StatusText As String = "Initializing"
    Friend ProtocolText As String = "XModem"
    Friend PercentDone As Integer = 0
    ''' <summary>
    ''' Selects 1024-byte STX blocks when sending; receiving takes the block size from each block's
    ''' header instead.
    ''' </summary>
    Friend OneK As Boolean = False
    Friend TotalResponsesIn As Integer = 0
    Friend StateCounter As Integer = 0
    ''' <summary>
    ''' Polled by the handshake wait, the block retry loop, the receive loop and GetByteIn's wait;
    ''' SendBytes clears it.
    ''' </summary>
    Friend CancelTransfer As Boolean = False
    ''' <summary>
    ''' writeByte sends single control bytes through ChWriteFunction; writeBuffer prefers
    ''' ByteArrayWriteFunction and falls back to ByteWriteFunction one byte at a time.
    ''' </summary>
    Friend StrWriteFunction As StringWrite
    Friend ChWriteFunction As CharWrite
    Friend ByteWriteFunction As ByteWrite
    Friend ByteArrayWriteFunction As ByteArrayWrite
    Friend MyStatusUpdater As StatusUpdate

    Public Event PacketReceived As EventHandler
    ''' <summary>
    ''' Raised on the sending thread after each ACK with the block size, and handled below to update
    ''' PercentDone.
    ''' </summary>
    Public Event PacketSent(ByVal TXStringSize As Integer)

    ''' <summary>
    ''' Aborts the sending thread if it is running; any exception from the abort is ignored.
    ''' </summary>
    Sub StopThread()
        Try
            If Not SendThread Is Nothing Then
                If (SendThread.IsAlive) Then
                    SendThread.Abort()   'this is the only way to kill an unkillable thread
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    Friend WithEvents TransferTimer As System.Windows.Forms.Timer

    ''' <summary>
    ''' The thread created here is not started; SendBytes starts a fresh one because a .NET Thread
    ''' can be started only once.
    ''' </summary>
    Public Sub New()
        Try
            BytesIn = New List(Of Byte)
            StateCounter = 0
            TransferTimer = New System.Windows.Forms.Timer
            TransferTimer.Enabled = False
            TransferTimer.Interval = 10
            SendThread = New Thread(AddressOf XmodemTransmitThreadSub) 'setup transmit thread (it must be called later after properties are setup)
            SendThread.IsBackground = True
            TransferInProgress = False

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Resets the counters and takes the data, then starts the sending thread; Len, not the array
    ''' length, bounds how many bytes go out.
    ''' </summary>
    Friend Sub SendBytes(ByRef BytesSend() As Byte, Len As Integer, ChWriteFunction As CharWrite, StrWriteFunction As StringWrite)
        Try
            CancelTransfer = False
            StateCounter = 0
            TotalConnectionAttempts = 0
            TotalBlocksSent = 0
            TotalBlockErrors = 0
            TotalNAKcount = 0
            TotalBytesOut = 0
            BytestoSend = BytesSend
            ByteCountToSend = Len
            PercentDone = 0
            TransferInProgress = True
            If (OneK) Then
                ProtocolText = "XModem 1K"
            Else
                ProtocolText = "XModem"
            End If
            ' If a send thread is still alive, no second one is started, while the counters and
            ' data above have already been replaced.
            If (Not SendThread.IsAlive) Then
                SendThread = New Thread(AddressOf XmodemTransmitThreadSub)
                SendThread.IsBackground = True
                SendThread.Start()

            End If

        Catch ex As Exception
        End Try

    End Sub
    Public Sub IncrementStateCounter()
        Try
            StateCounter += 1
            If (MyStatusUpdater IsNot Nothing) Then
            End If
        Catch ex As Exception
        End Try
    End Sub
    Friend Sub NewCharIn(ByRef ch As Byte)
        Try
            ' Bytes beyond MAX_BYTE_BUFF are dropped and not counted. BytesIn is locked wherever it
            ' changes, since the port handler adds while the transfer thread takes and clears.
            SyncLock BytesIn
                If (BytesIn.Count < MAX_BYTE_BUFF) Then
                    BytesIn.Add(ch)
                    TotalBytesIn += 1
                End If
            End SyncLock

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Does not wait: takes the oldest queued byte as a Char, or returns False with c set to
    ''' Nothing when the queue is empty.
    ''' </summary>
    Friend Function GetCharIn(ByRef c As Char) As Boolean
        Try
            SyncLock BytesIn
                If (BytesIn.Count > 0) Then
                    c = Chr(BytesIn(0))
                    BytesIn.RemoveAt(0)
                    Return True
                Else
                    c = Nothing
                    Return False
                End If
            End SyncLock
        Catch ex As Exception
            c = Nothing
            Return False
        End Try
    End Function
    Friend Function GetByteIn() As Byte
        'This is used to wait fo the next byte (used for receiving bytes during transfer). It will wait only up to 1.5 sec
        Try
            ' Returns 0 on timeout or cancel, which cannot be told apart from a received zero
            ' byte.
            If (BytesIn.Count > 0) Then
                SyncLock BytesIn
                    Dim b As Byte = BytesIn.Item(0)
                    BytesIn.RemoveAt(0)
                    Return b
                End SyncLock
            Else
                Dim d As Date = Now
                ' Loops without sleeping, checking the queue on each pass until 1500 ms pass or
                ' CancelTransfer is set.
                Do While Now.Subtract(d).TotalMilliseconds < 1500 And Not CancelTransfer
                    If (BytesIn.Count > 0) Then
                        SyncLock BytesIn
                            Dim b As Byte = BytesIn.Item(0)
                            BytesIn.RemoveAt(0)
                            Return b
                        End SyncLock
                    End If
                Loop
            End If
        Catch ex As Exception
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Polls GetCharIn every 2 ms until a byte arrives or WaitMS passes, returning the byte value
    ''' or -1; GetIntCharIn(1000) gives the other side about one second to reply.
    ''' </summary>
    Friend Function GetIntCharIn(ByRef WaitMS As Integer) As Integer
        Dim c As Char
        Dim ms As Integer = 0
        Dim d As Date = Now
        Try
            Do While True
                If (GetCharIn(c)) Then
                    Return AscW(c)
                End If
                Thread.Sleep(2)
                If (Now.Subtract(d).TotalMilliseconds > WaitMS) Then
                    Return -1
                End If
            Loop
        Catch ex As Exception
        End Try
        Return -1
    End Function
    ''' <summary>
    ''' One read without waiting: the byte value, or -1 if nothing is queued.
    ''' </summary>
    Friend Function GetIntCharIn() As Integer
        Dim ms As Integer = 0
        Dim c As Char
        Try
            If (GetCharIn(c)) Then
                Return AscW(c)
            End If
        Catch ex As Exception
        End Try

        Return -1
    End Function
    ''' <summary>
    ''' Drops queued bytes so a stale reply is not taken as the answer to the next write.
    ''' </summary>
    Friend Sub DiscardInBuffer()
        Try
            SyncLock BytesIn
                BytesIn.Clear()
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Form1_Load(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Example: 300 bytes in 128-byte blocks gives 128 / 300 * 100 = 42.67, stored as 43 after the
    ''' first ACK.
    ''' </summary>
    Private Sub xmodem_PacketSent(TXStringSize As Integer) Handles Me.PacketSent
        If (ByteCountToSend > 0) Then
            ' "/" divides as Double; assigning to the Integer rounds the result.
            PercentDone = (BytesTransferred / ByteCountToSend) * 100
        Else
            PercentDone = 100
        End If
        ' BytesTransferred adds whole blocks including padding, so the third block of that example
        ' reaches 384 and would read 128 without this clamp.
        If (PercentDone > 100) Then
            PercentDone = 100
        End If
    End Sub

    ''' <summary>
    ''' Each button handler sends one AT command and shows the text collected by WaitForResponse in
    ''' a message box.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        StrWriteFunction("AT+CFUN=1" & vbCrLf)
        MsgBox(WaitForResponse)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)
        StrWriteFunction("AT+WOPEN=2" & vbCrLf)
        MsgBox(WaitForResponse())
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs)
        StrWriteFunction("AT+WOPEN=4" & vbCrLf)
        MsgBox(WaitForResponse)
    End Sub
    ''' <summary>
    ''' Gathers incoming bytes as text until it holds "+WDWL: 0", "OK" or "ERROR", or
    ''' XMODEM_RESPONSE_TIMEOUT seconds pass; whatever arrived is returned either way.
    ''' </summary>
    Private Function WaitForResponse() As String
        Dim s As String = ""
        Dim eomd As Boolean = False
        Dim d As Date = Now
        ' Each pass drains every queued byte into s before testing for the markers; the loop does
        ' not sleep.
        Do Until eomd Or Now.Subtract(d).TotalSeconds > XMODEM_RESPONSE_TIMEOUT
            While (BytesIn.Count > 0)
                s = s & Chr(BytesIn.Item(0))
                BytesIn.RemoveAt(0)
            End While
            If (InStr(s, "+WDWL: 0") > 0 Or InStr(s, "OK") > 0 Or InStr(s, "ERROR") > 0) Then
                TotalResponsesIn += 1
                eomd = True
            End If
        Loop
        Return s
    End Function
    ''' <summary>
    ''' Framing bytes: SOH opens a 128-byte block, STX a 1024-byte block, EOT ends the file, ACK and
    ''' NAK answer a block, CAN cancels, CTRLZ follows the last data byte and "C" asks for CRC mode.
    ''' </summary>
    Private SOH As Byte = &H1 '= 1
    Private STX As Byte = &H2 '= 2
    Private EOT As Byte = &H4 '= 4
    Private ACK As Byte = &H6 '= 6
    Private NAK As Byte = &H15 '= 21
    Private CAN As Byte = &H18 '= 24
    Private CTRLZ As Byte = &H1A '= 26
    Private C_pad As Byte = &H43 '= ASCII "C"
    ''' <summary>
    ''' Attempts per block before the sender gives up with -4.
    ''' </summary>
    Private MAXRETRANS As UShort = 25
    ''' <summary>
    ''' One framed block: type, number, complement, up to 1024 data bytes and up to two check bytes,
    ''' at most 1029 bytes.
    ''' </summary>
    Private xbuff(1029) As Byte
    Private bufsz As Integer
    ''' <summary>
    ''' -1 until the handshake, then 1 for CRC or 0 for checksum; also the extra length added when a
    ''' block is written.
    ''' </summary>
    Private CrcMode As Integer = -1
    ''' <summary>
    ''' A Byte, so the sender wraps it by hand at 255, since adding 1 to 255 would overflow.
    ''' </summary>
    Private packetno As Byte = 1
    ''' <summary>
    ''' Shared by the send code; c holds the remaining byte count and also the last reply read.
    ''' </summary>
    Private i As Integer
    Private c As Integer
    ''' <summary>
    ''' Counts whole acknowledged blocks, so it includes padding and can pass ByteCountToSend.
    ''' </summary>
    Private BytesTransferred As Integer = 0
    Private retry As Integer

    ''' <summary>
    ''' Opens with "C" for CRC or NAK for checksum, returns the data of every accepted block on EOT,
    ''' and Nothing on cancel or after 16 errors; padding is kept, so the length is a sum of block
    ''' sizes.
    ''' </summary>
    Public Function XModemReceive(ByVal useCRC As Boolean) As Byte()
        Dim s As New IO.MemoryStream
        Dim _packetno As Integer = 1, errors As Integer = 0
        Dim TotalKB As Double = 0.0
        Dim ch As Integer
        If useCRC Then
            Me.writeByte(C_pad)
        Else
            Me.writeByte(NAK)
        End If

        ' errors counts timeouts and unexpected bytes since the last block header; a block that
        ' fails its check is only NAKed and does not count.
        While errors < 16 And Not (CancelTransfer)
            Try
                ch = Me.GetIntCharIn(100)
            Catch
                ch = 0
            End Try

            If ch = SOH OrElse ch = STX Then
                errors = 0 'good packet seems, so reset count
                bufsz = 128
                If ch = STX Then
                    bufsz = 1024

                End If
                xbuff(0) = ch

                ' Reads number, complement, data and one checksum byte or two CRC bytes into xbuff
                ' from index 1: 128 data bytes with CRC gives 132 reads. Bytes that time out read
                ' as 0 and then fail the check.
                For i As Integer = 0 To bufsz + (If(useCRC, 1, 0)) + 3 - 1
                    xbuff(i + 1) = Me.GetByteIn

                Next

                ' Block 1 must arrive with complement 254, match the expected number and pass
                ' check.
                If (xbuff(1) = Not (xbuff(2)) AndAlso xbuff(1) = _packetno AndAlso check(useCRC, xbuff, 3, bufsz)) Then

                    ' The whole block, padding included, is stored.
                    s.Write(xbuff, 3, bufsz)
                    writeByte(ACK)
                    Dim d As Double = bufsz
                    d = d / 1024

                    TotalKB += d
                    RaiseEvent PacketReceived(Me, Nothing)
                    _packetno += 1
                    ' Wraps to 0 after 255, as the sender's Byte counter does.
                    If _packetno >= 256 Then
                        _packetno = 0

                    End If
                ElseIf xbuff(1) = Not (xbuff(2)) AndAlso xbuff(1) = (_packetno + 255) Mod 256 Then
                    ' A repeat of the last block, sent again because its ACK was lost, is
                    ' acknowledged and not stored twice.
                    writeByte(ACK)
                Else
                    writeByte(NAK)
                End If
            ElseIf ch = EOT Then
                DiscardInBuffer()
                Me.writeByte(ACK)
                Return s.ToArray
            ElseIf (ch = CAN) Then
                ' A lone CAN not followed at once by a second is ignored and not counted as an
                ' error.
                If GetIntCharIn() = CAN Then
                    DiscardInBuffer()
                    Me.writeByte(ACK)
                    Return Nothing
                End If
            Else
                errors += 1
                DiscardInBuffer()
                ' Until the first block arrives, CRC mode asks again with "C", so a sender that
                ' starts late still picks CRC.
                Me.writeByte(If(useCRC AndAlso s.Length = 0, C_pad, NAK))
            End If
        End While
        ' Three CANs tell the sender to stop after too many errors or a local cancel.
        writeByte(CAN)
        writeByte(CAN)
        writeByte(CAN)
        DiscardInBuffer()
        Return Nothing
    End Function
    ''' <summary>
    ''' Checks sz data bytes at buf(index) against the bytes just after them: for CRC, two bytes
    ''' high first compared with CRC16_ccitt; otherwise one byte compared with the data sum mod 256.
    ''' </summary>
    Private Function check(ByVal isCRC As Boolean, ByVal buf() As Byte, ByVal index As Integer, ByVal sz As Integer) As Boolean
        If isCRC Then
            Dim crc = CRC16.CRC16_ccitt(buf, index, sz)
            ' Example: trailing bytes &H12 and &H34 give &H1234.
            Dim tcrc As UShort = (CUShort(buf(sz + index)) << 8) + buf(sz + index + 1)
            If crc = tcrc Then
                Return True
            End If
        Else
            Dim cksum As Byte = 0
            For i As Integer = 0 To sz - 1
                ' Masking keeps the sum in Byte range: 200 + 100 = 300 gives 44.
                cksum = CByte((CInt(cksum) + buf(i + index)) And &HFF)
            Next
            If cksum = buf(sz + index) Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Body of the send thread: returns startTrans's result once a handshake arrives, -1 when the
    ''' receiver sends two CANs, and -2 on local cancel or handshake timeout.
    ''' </summary>
    Public Function XmodemTransmitThreadSub() As Integer
        Dim t1 As Date = Now
        Dim res As Integer = 0
        TransferInProgress = True
        StatusText = "Handshake wait."
        CrcMode = -1
        BytesTransferred = 0
        TotalConnectionAttempts = 0
        DiscardInBuffer()
        retry = 0

        ' Up to 16 waits of about one second each, retry 0 through 15.
        Do 'Wait for handshake
            t1 = Now
            StatusText = "Wait Handshake #" & retry.ToString
            TotalConnectionAttempts += 1
            c = GetIntCharIn(1000)
            If c >= 0 Then
                If c = C_pad Then
                    CrcMode = 1
                    ProtocolText = "XModem CRC"
                    If OneK Then
                        ProtocolText &= " 1k"
                    End If
                    StatusText = "Begin File Transfer (CRC)."
                    res = startTrans()
                    TransferInProgress = False
                    Return res
                End If
                If c = NAK Then
                    ' False converts to 0, the checksum setting.
                    CrcMode = False
                    StatusText = "Begin File Transfer (CKsum)."
                    ProtocolText = "XModem CKSum"
                    If OneK Then
                        ProtocolText &= " 1k"
                    End If
                    TotalNAKcount += 1
                    res = startTrans()
                    TransferInProgress = False
                    Return res
                End If
                If c = CAN Then
                    ' Stores the second byte in c while comparing it; GetByteIn gives it up to 1.5
                    ' s.
                    If InlineAssignHelper(c, GetByteIn()) = CAN Then
                        StatusText = "Remote Canceled."
                        writeByte(ACK)
                        DiscardInBuffer()
                        TransferInProgress = False
                        Return -1
                    End If
                End If
            End If
            If CancelTransfer Then
                StatusText = "We Cancelled"
                writeByte(CAN)
                writeByte(CAN)
                writeByte(CAN)
                DiscardInBuffer()
                TransferInProgress = False
                Return -2
            End If
            retry += 1
        Loop Until retry > 15
        StatusText = "Timeout. Cancelled"
        writeByte(CAN) : writeByte(CAN) : writeByte(CAN) : DiscardInBuffer()
        TransferInProgress = False
        Return -2

    End Function

    ''' <summary>
    ''' Returns BytesTransferred on success, -1 on remote cancel, -4 when a block gets no ACK after
    ''' MAXRETRANS tries, -5 when EOT gets no ACK, and 0 when CancelTransfer ends the loop between
    ''' blocks.
    ''' </summary>
    Private Function startTrans() As Integer
        startTrans = 0
        packetno = 1
        TotalBlocksSent = 1
        While Not CancelTransfer
            If (OneK) Then
                bufsz = 1024
                xbuff(0) = STX
            Else
                bufsz = 128
                xbuff(0) = SOH
            End If
            xbuff(1) = packetno
            xbuff(2) = CByte(Not packetno)
            ' Remaining bytes; negative once the last, padded block has been acknowledged.
            c = ByteCountToSend - BytesTransferred


            ' In 1K mode a tail of 128 bytes or fewer goes in a 128-byte SOH block: 100 left gives
            ' SOH, 500 left still gives a 1024-byte STX block.
            If c < bufsz Then
                If OneK Then
                    If c <= 128 Then
                        bufsz = 128
                        xbuff(0) = SOH
                    End If

                End If
            Else
                c = bufsz
            End If

            ' When the data ends exactly on a block boundary, c reaches 0 and one more block
            ' holding CTRLZ and zeros is sent before EOT.
            If c >= 0 Then
                ' Zero-fill first, so a short block is CTRLZ after the data and zeros after that.
                xbuff = memset(xbuff, 3, 0, bufsz) 'clear buff

                'fill buf with file data
                If c = 0 Then
                    xbuff(3) = CTRLZ
                Else
                    memcpy(xbuff, 3, BytestoSend, BytesTransferred, c)
                    TotalBytesOut += c
                    If c < bufsz Then
                        xbuff(3 + c) = CTRLZ 'eof
                    End If
                End If


                If CrcMode = 1 Then
                    ' The CRC goes after the data, high byte first, as check expects.
                    Dim crc As UShort = CRC16.CRC16_ccitt(xbuff, 3, bufsz)
                    xbuff(bufsz + 3) = CByte((crc >> 8) And &HFF)
                    xbuff(bufsz + 4) = CByte(crc And &HFF)
                Else
                    Dim ccks As Byte = 0
                    ' Sums in a Byte; when the total would pass 255, adding byte minus 256 keeps
                    ' it in range: 200 plus 100 gives 44.
                    For i = 3 To bufsz + 2
                        Dim tmp As Long = ccks
                        tmp += xbuff(i)
                        If tmp > 255 Then
                            ccks += (xbuff(i) - 256)
                        Else
                            ccks += xbuff(i)
                        End If
                    Next
                    xbuff(bufsz + 3) = ccks
                End If
                retry = 0
                Dim sentOK As Boolean = False

                StatusText = "Sending File. Block:" & TotalBlocksSent.ToString
                ' Each attempt clears the input, writes the block and waits about one second; NAK
                ' or silence leads to another attempt.
                Do Until retry >= MAXRETRANS OrElse sentOK OrElse CancelTransfer
                    retry += 1
                    DiscardInBuffer()
                    ' bufsz + 4 + CrcMode: a 128-byte block is 133 bytes with CRC, 132 with
                    ' checksum.
                    writeBuffer(xbuff, bufsz + 4 + CrcMode)
                    c = GetIntCharIn(1000)
                    If c >= 0 Then
                        If c = ACK Then
                            TotalBlocksSent += 1
                            RaiseEvent PacketSent(bufsz)
                            If packetno = 255 Then
                                packetno = 0
                            Else
                                packetno += 1
                            End If

                            BytesTransferred += bufsz
                            sentOK = True
                        End If
                        If c = CAN Then
                            ' The second CAN must already be queued, since this read does not
                            ' wait.
                            If InlineAssignHelper(c, GetIntCharIn()) = CAN Then
                                StatusText = "Remote Cancelled."
                                writeByte(ACK)
                                DiscardInBuffer()
                                Return -1
                            End If
                        End If
                        If c = NAK Then
                            TotalNAKcount += 1
                            TotalBlockErrors += 1
                        End If
                    Else
                        StatusText = "Waiting for Ack. Attempt:" & retry.ToString
                    End If

                Loop
                If Not sentOK Then
                    StatusText = "Transfer Failed."
                    writeByte(CAN)
                    writeByte(CAN)
                    writeByte(CAN)
                    DiscardInBuffer()
                    Return -4 'xmodem gets confused
                End If
            Else 'EOF
                retry = 0
                ' Up to 10 EOTs, each followed by a 500 ms pause and one non-waiting read for the
                ' ACK.
                Do
                    writeByte(EOT)
                    StatusText = "Transfer SUCCESSFUL."
                    Thread.Sleep(500)
                    c = GetIntCharIn()
                    If c = ACK Then
                        Exit Do
                    End If
                    retry += 1
                Loop Until retry > 9
                DiscardInBuffer()

                If c = ACK Then
                    Return BytesTransferred
                Else
                    Return -5
                End If
            End If
        End While

    End Function
    ''' <summary>
    ''' Writes the first size bytes of the buffer, whole through ByteArrayWriteFunction when it is
    ''' set; exceptions are ignored.
    ''' </summary>
    Private Sub writeBuffer(ByVal xbuff() As Byte, ByVal size As Integer)
        Dim i As Integer = 0
        Try
            If ByteArrayWriteFunction IsNot Nothing Then
                ByteArrayWriteFunction(xbuff, size)
            Else
                While i < size
                    ByteWriteFunction(xbuff(i))
                    i += 1
                End While
            End If

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Sends one byte as a Char through ChWriteFunction; exceptions are ignored.
    ''' </summary>
    Private Sub writeByte(ByVal b As Byte)
        Try
            ChWriteFunction(Chr(b))
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Sets num bytes from index to c and returns the same array.
    ''' </summary>
    Private Function memset(ByVal xbuff() As Byte, ByVal index As Integer, ByVal c As Byte, ByVal num As Integer) As Byte()

        For i As Integer = 0 To num - 1
            xbuff(i + index) = c
        Next
        Return xbuff

    End Function
    ''' <summary>
    ''' Copies num bytes from src starting at d_s into dest starting at d_i.
    ''' </summary>
    Private Sub memcpy(ByRef dest() As Byte, ByVal d_i As Integer, ByRef src() As Byte, ByVal d_s As Integer, ByVal num As Integer)
        For i As Integer = 0 To num - 1
            dest(i + d_i) = src(i + d_s)
        Next
    End Sub
    ''' <summary>
    ''' Assigns and returns the value, so a read and a comparison share one expression.
    ''' </summary>
    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function
    Private SendThread As Thread
    Private BytestoSend() As Byte
    Friend ByteCountToSend As Integer

    ''' <summary>
    ''' Writer signatures the host supplies; the Boolean results are not examined here.
    ''' </summary>
    Public Delegate Function ByteArrayWrite(ByRef b() As Byte, ByRef sz As Integer) As Boolean
    Public Delegate Function ByteWrite(ByRef b As Byte) As Boolean
    Public Delegate Function CharWrite(ByRef c As Char) As Boolean
    Public Delegate Function StatusUpdate() As Boolean
    Public Delegate Function StringWrite(ByRef s As String) As Boolean
End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
