Imports WindowsApplication1
Imports System.Threading

''' <summary>
''' File > Update Firmware against the stand-in's bootloader, and the XMODEM rules the transfer
''' rests on, with the program's own sender and receiver joined to each other.
''' </summary>
Public Class FirmwareTests
    Public Sub New()
        Harness.Start()
    End Sub

    ''' <summary>
    ''' Seeding Random with the size makes each size give the same bytes every run, and the file
    ''' name carries the size, so calls with the same size write the same file.
    ''' </summary>
    Private Function FirmwareFile(ByVal size As Integer) As String
        Dim data(size - 1) As Byte
        Dim r As New Random(size)
        r.NextBytes(data)
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, "RV2F7-" & size & ".bin")
        IO.File.WriteAllBytes(file, data)
        Return file
    End Function

    Private Function OpenUpdate(ByVal file As String) As FirmwareUpdate
        Assert.True(Harness.Discover())
        ' The click is queued with BeginInvoke rather than run inside OnUi because it opens a
        ' modal file dialog, and a blocking Invoke would not return until that dialog closed.
        OnUi(Sub() M().BeginInvoke(New Action(Sub() M().UpdateFirmwareMenuItem.PerformClick())))
        Assert.True(Harness.FileDialog(file, "Open"))
        Dim form As FirmwareUpdate = OnUi(Function() M().MyFirmwareUpdate)
        ' The form has loaded the file once its ByteCount equals the file's length on disk.
        Assert.True(WaitFor(Function() form.ByteCount = New IO.FileInfo(file).Length))
        Return form
    End Function

    <Fact>
    Public Sub UpdateSendsTheFileThroughTheBootloader()
        Dim file As String = FirmwareFile(3000)
        Dim form As FirmwareUpdate = OpenUpdate(file)
        Assert.Equal("D45", OnUi(Function() form.CurrentRev.Text))
        Assert.Equal("BOOT_2012", OnUi(Function() form.BootloadTypeBox.Text))
        ' Clearing Received first keeps a file left from an earlier test from satisfying the wait
        ' below.
        Harness.Radio.Received = Nothing
        OnUi(Sub() form.SendFirmwareButton.PerformClick())
        Assert.True(WaitFor(Function() Harness.Radio.Received IsNot Nothing, 60))
        Assert.Equal(IO.File.ReadAllBytes(file), Harness.Radio.Received)
        Assert.True(WaitFor(Function() form.BootloaderState = FirmwareUpdate.BootStates.IDLE))
        Assert.Equal("Transfer SUCCESSFUL.", OnUi(Function() form.TransferStatusText.Text))
        Assert.Contains("> ATRESET", Harness.RadioLog.ToString)
        OnUi(Sub() form.Close())
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub StopCancelsTheTransfer()
        ' 40000 bytes spans many blocks, so the transfer is still running when Stop is pressed
        ' after block three.
        Dim form As FirmwareUpdate = OpenUpdate(FirmwareFile(40000))
        OnUi(Sub() form.SendFirmwareButton.PerformClick())
        Assert.True(WaitFor(Function() form.MyXmodem.TotalBlocksSent > 3, 30))
        OnUi(Sub() form.StopButton.PerformClick())
        Assert.True(WaitFor(Function() form.BootloaderState = FirmwareUpdate.BootStates.IDLE And Not form.MyXmodem.TransferInProgress, 15))
        Assert.False(OnUi(Function() form.UploadInProgress))
        OnUi(Sub() form.Close())
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub FirmwareBelowTheBootRevisionIsRefused()
        Harness.WithRadio("RV-M7", "C30", Sub()
            Assert.True(Harness.Discover())
            OnUi(Sub() M().BeginInvoke(New Action(Sub() M().UpdateFirmwareMenuItem.PerformClick())))
            Assert.Contains("firmware version D40 or later", Harness.Answer("Cancel"))
            Assert.False(OnUi(Function() M().MyFirmwareUpdate.Visible))
        End Sub)
    End Sub

    <Fact>
    Public Sub CrcOfTheCheckString()
        ' "123456789" is the usual check string, and 31C3 is the CRC-CCITT value with a zero start
        ' for those nine bytes.
        Assert.Equal(CUShort(&H31C3), CRC16.CRC16_ccitt(Text.Encoding.ASCII.GetBytes("123456789"), 0, 9))
    End Sub

    ' The program's XMODEM sender and receiver, each writing into the other's input. Spoil, when
    ' given, may change an outgoing frame once.
    Private Class Pair
        ''' <summary>
        ''' The sender writes through the delegates set up in New, and each write is fed byte by
        ''' byte into the other end's NewCharIn.
        ''' </summary>
        Public Sender As New Xmodem
        Public Receiver As New Xmodem
        Public Spoil As Func(Of Byte(), Boolean)
        ' Lose, when given, drops each reply byte of the receiver for which it returns True.
        Public Lose As Func(Of Char, Boolean)
        Public Sub New()
            Sender.ChWriteFunction = Function(ByRef c As Char) Deliver(Receiver, New Byte() {CByte(AscW(c))})
            Sender.ByteArrayWriteFunction = Function(ByRef b As Byte(), ByRef sz As Integer) Deliver(Receiver, b.Take(sz).ToArray)
            ' When Lose returns True, the AndAlso/OrElse chain yields True without calling
            ' Deliver, so the byte vanishes while the receiver sees a successful write.
            Receiver.ChWriteFunction = Function(ByRef c As Char) Lose IsNot Nothing AndAlso Lose(c) OrElse Deliver(Sender, New Byte() {CByte(AscW(c))})
        End Sub
        Private Function Deliver(ByVal x As Xmodem, ByVal b As Byte()) As Boolean
            ' Single bytes are never spoiled, only multi-byte frames. Spoil changes the copy made
            ' by ToArray, so a resend goes out from the sender's own unchanged buffer. Clearing
            ' Spoil after its first True spoils just one frame.
            If Spoil IsNot Nothing AndAlso b.Length > 1 AndAlso Spoil(b) Then Spoil = Nothing
            ' The lock stops bytes from the two threads interleaving inside one Xmodem.
            SyncLock x
                For Each v As Byte In b
                    x.NewCharIn(v)
                Next
            End SyncLock
            Return True
        End Function
        Public Function Run(ByVal data As Byte(), Optional ByVal whileRunning As Action = Nothing) As Byte()
            ' The sender starts first, and SendBytes must return before the receiver thread
            ' exists.
            Sender.SendBytes(data, data.Length, Sender.ChWriteFunction, Nothing)
            Thread.Sleep(300)
            Dim got As Byte() = Nothing
            Dim t As New Thread(Sub() got = Receiver.XModemReceive(True))
            t.Start()
            If whileRunning IsNot Nothing Then whileRunning()
            ' After 60 seconds got stays Nothing, which the tests read as a failed or cancelled
            ' transfer.
            t.Join(60000)
            Return got
        End Function
    End Class

    <Fact>
    Public Sub BlocksNumberOnPast255AndTheLastIsPadded()
        ' The array holds 300*128+50 = 38450 bytes: 301 blocks, so block numbers pass 255. Block
        ' 301 carries 50 data bytes, one 1A and 77 zeros, for 38528 in all.
        Dim data(300 * 128 + 49) As Byte
        Call New Random(7).NextBytes(data)
        Dim p As New Pair
        Dim got As Byte() = p.Run(data)
        Assert.Equal(301 * 128, got.Length)
        Assert.Equal(data, got.Take(data.Length).ToArray)
        Assert.Equal(CByte(&H1A), got(data.Length))
        Assert.True(got.Skip(data.Length + 1).All(Function(b) b = 0))
        Assert.Equal("Transfer SUCCESSFUL.", p.Sender.StatusText)
    End Sub

    <Fact>
    Public Sub ASpoiledBlockIsRefusedAndSentAgain()
        Dim data(5 * 128 - 1) As Byte
        Call New Random(9).NextBytes(data)
        Dim p As New Pair
        ' Byte 1 of a frame is its block number and byte 10 lies in its data, so block 2 arrives
        ' damaged once and is sent again.
        p.Spoil = Function(frame)
                      If frame(1) <> 2 Then Return False
                      frame(10) = CByte(frame(10) Xor &HFF)
                      Return True
                  End Function
        Dim got As Byte() = p.Run(data)
        Assert.Equal(data, got.Take(data.Length).ToArray)
        Assert.Equal(1, p.Sender.TotalBlockErrors)
    End Sub

    <Fact>
    Public Sub ABlockSentAgainAfterItsAckIsLostIsAcknowledged()
        Dim data(5 * 128 - 1) As Byte
        Call New Random(11).NextBytes(data)
        Dim p As New Pair
        Dim acks As Integer = 0
        ' 6 is ACK. Dropping the second ACK the receiver writes makes the sender repeat that
        ' block. The receiver must acknowledge the repeat without storing it twice, or the length
        ' check at 6*128 would fail.
        p.Lose = Function(c)
                     If AscW(c) = 6 Then acks += 1
                     Return AscW(c) = 6 And acks = 2
                 End Function
        Dim got As Byte() = p.Run(data)
        Assert.NotNull(got)
        Assert.Equal(6 * 128, got.Length)
        Assert.Equal(data, got.Take(data.Length).ToArray)
        Assert.Equal("Transfer SUCCESSFUL.", p.Sender.StatusText)
    End Sub

    <Fact>
    Public Sub ASenderThatStartsLateStillGetsCrc()
        Dim data(3 * 128 - 1) As Byte
        Call New Random(13).NextBytes(data)
        Dim p As New Pair
        Dim got As Byte() = Nothing
        ' Here the receiver runs 150 ms before the sender exists, and the sender must still settle
        ' on the CRC mode.
        Dim t As New Thread(Sub() got = p.Receiver.XModemReceive(True))
        t.Start()
        Thread.Sleep(150)
        p.Sender.SendBytes(data, data.Length, p.Sender.ChWriteFunction, Nothing)
        t.Join(60000)
        Assert.NotNull(got)
        Assert.Equal(data, got.Take(data.Length).ToArray)
        Assert.Equal("XModem CRC", p.Sender.ProtocolText)
    End Sub

    <Fact>
    Public Sub CancelStopsBothEnds()
        Dim data(400 * 128 - 1) As Byte
        Dim p As New Pair
        ' Cancelling after 200 ms, well before all 400 blocks, must leave the receiver returning
        ' Nothing and the sender no longer in progress.
        Dim got As Byte() = p.Run(data, Sub()
                                            Thread.Sleep(200)
                                            p.Sender.CancelTransfer = True
                                        End Sub)
        Assert.Null(got)
        Assert.True(p.Sender.TotalBlocksSent < 400)
        Assert.False(p.Sender.TransferInProgress)
    End Sub
End Class
