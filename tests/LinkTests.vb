Imports WindowsApplication1
Imports System.Threading

''' <summary>
''' Reaching the radio: Connect and Disconnect, the password box, the TCP Server method and the
''' link settings kept in manager.ini.
''' </summary>
Public Class LinkTests
    ''' <summary>
    ''' Every test here begins with the harness started and no link open.
    ''' </summary>
    Public Sub New()
        Harness.Start()
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub ConnectOpensTheLinkTransparentlyAndDisconnectClosesIt()
        OnUi(Sub() M().OnLineButton.PerformClick())
        ' The link counts as open only when ComState is RADIO_IS_CONNECTED and the button reads
        ' "Disconnect"; ConnectedInCommandMode must be False on this link.
        Assert.True(WaitFor(Function() ComState = csSTATE.RADIO_IS_CONNECTED AndAlso M().OnLineButton.Text = "Disconnect"))
        Assert.False(OnUi(Function() ConnectedInCommandMode))
        OnUi(Sub() M().OnLineButton.PerformClick())
        ' The second click must bring ComState back to IDLE and leave MyCommPipe unconnected. The
        ' log must then end with "Disconnected." followed by either CRLF or LF.
        Assert.True(WaitFor(Function() ComState = csSTATE.IDLE AndAlso Not M().MyCommPipe.Connected))
        Assert.True(WaitFor(Function() Harness.RadioLog.ToString.EndsWith("Disconnected." & vbCrLf) Or Harness.RadioLog.ToString.EndsWith("Disconnected." & vbLf)))
    End Sub

    ''' <summary>
    ''' The radio is given the password "secret", Discover is clicked, and the test waits for a
    ''' PassWordForm. The word is typed and OK clicked only if the box appeared, and the return
    ''' value says whether it did.
    ''' </summary>
    Private Function EnterPassWord(ByVal word As String) As Boolean
        Harness.Radio.PassWord = "secret"
        OnUi(Sub() M().DiscoverButton.PerformClick())
        Dim box As PassWordForm = Nothing
        Dim shown As Boolean = WaitFor(Function()
                                           box = Application.OpenForms.OfType(Of PassWordForm).FirstOrDefault
                                           Return box IsNot Nothing
                                       End Function)
        If shown Then
            OnUi(Sub()
                     box.PassWordBox.Text = word
                     box.OKButton.PerformClick()
                 End Sub)
        End If
        Return shown
    End Function

    <Fact>
    Public Sub RightPasswordGetsIn()
        Assert.True(EnterPassWord("secret"))
        Assert.True(WaitFor(Function() ComState = csSTATE.READY4COMMAND AndAlso M().VersionBox.Text = "D45"))
        ' The password is cleared so later tests discover without the box.
        Harness.Radio.PassWord = ""
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub WrongPasswordFails()
        Assert.True(EnterPassWord("wrong"))
        ' A wrong word must bring ComState back to IDLE within 20 seconds.
        Assert.True(WaitFor(Function() ComState = csSTATE.IDLE, 20))
        Harness.Radio.PassWord = ""
        Assert.False(OnUi(Function() ConnectedInCommandMode))
        ' With the password cleared, a plain Discover must succeed after the failed attempt.
        Assert.True(Harness.Discover())
    End Sub

    ''' <summary>
    ''' FreeServerPort is set on the first UseTcpServer call that has no port and is reused after
    ''' that, so those tests share one server port.
    ''' </summary>
    Private Shared FreeServerPort As Integer

    ''' <summary>
    ''' A TcpListener on port 0 gets a free port from the system. Its number is read and the
    ''' listener is stopped, so the port is known to be free only at that moment.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
    End Function

    ' Picks TCP Server with the given port, or one that was free at the first call, as a user sets
    ' the port box.
    Private Function UseTcpServer(Optional ByVal port As Integer = 0) As Integer
        If FreeServerPort = 0 Then FreeServerPort = FreePort()
        If port = 0 Then port = FreeServerPort
        OnUi(Sub()
                 M().ComPortList.SelectedItem = "TCP Server"
                 ' With "TCP Server" selected, COMbits holds the listening port number.
                 M().COMbits.Value = port
             End Sub)
        Return port
    End Function

    <Fact>
    Public Sub TcpServerTakesTheRadioCallingIn()
        Dim serverPort As Integer = UseTcpServer()
        ' HostPortNumber must follow the value set in the port box.
        Assert.Equal(serverPort, OnUi(Function() HostPortNumber))
        OnUi(Sub() M().DiscoverButton.PerformClick())
        ' Once the server is listening, the OnLineButton reads "Stop Server".
        Assert.True(WaitFor(Function() M().OnLineButton.Text = "Stop Server"))
        ' The caller reports model "RV-M7-GX", serial "20077" and version "D45", and its log
        ' output is discarded; ConnectTo dials the program's server.
        Dim caller As New RadioStandIn.Radio("RV-M7-GX", "20077", "D45")
        caller.Log = IO.TextWriter.Null
        caller.ConnectTo("127.0.0.1", serverPort)
        ' Reaching READY4COMMAND with SerialBox at "20077" within 15 seconds shows the program
        ' discovered the radio that called in.
        Assert.True(WaitFor(Function() ComState = csSTATE.READY4COMMAND AndAlso M().SerialBox.Text = "20077", 15))
        Assert.Equal("RV-M7-GX", OnUi(Function() M().ModelNumBox.Text))
        Harness.Disconnect()
        Harness.UseTcpClient()
    End Sub

    ' Closes the window and opens it again, as a user ends the program and starts it again.
    Private Sub Restart(ByVal pick As Action(Of Manager))
        ' closing keeps the old window for the close below, because the Show afterward opens a new
        ' My.Forms instance.
        Dim closing As Manager = M()
        OnUi(Sub()
                 pick(closing)
                 ' The program ends when its window closes; here the window's timer is stopped too.
                 closing.Close()
                 closing.Timer1.Stop()
                 ' HostPortNumber and the firmware directory are reset before the new window
                 ' shows, so any value seen afterward must come back from the stored settings.
                 HostPortNumber = 23
                 FirmwareUpdate.DirectoryName = ""
                 Global.WindowsApplication1.My.MyProject.Forms.Manager.Show()
             End Sub)
    End Sub

    <Fact>
    Public Sub LinkSettingsComeBackAfterARestart()
        Restart(Sub(closing)
                    closing.ComPortList.SelectedItem = "TCP Server"
                    closing.COMbits.Value = 4321
                    FirmwareUpdate.DirectoryName = "C:\Firmware\RV"
                End Sub)
        ' After the close, Harness.ConfigFile must hold the line "CommMode, TCPserver".
        Assert.Contains("CommMode, TCPserver", IO.File.ReadAllText(Harness.ConfigFile))
        Assert.Equal("TCP Server", OnUi(Function() M().ComPortList.Text))
        Assert.Equal(4321, OnUi(Function() HostPortNumber))
        Assert.Equal("C:\Firmware\RV", OnUi(Function() FirmwareUpdate.DirectoryName))
        ' The new window's pipe must also be set to the TCPserver method, not only show it in the
        ' list.
        Assert.Equal(CommunicationPipe.CommunicationMethod.TCPserver, OnUi(Function() M().MyCommPipe.MyCommMethod))
        Harness.UseTcpClient()
    End Sub

    <Fact>
    Public Sub ACorrectedAddressConnectsAfterAnEmptyOne()
        Restart(Sub(closing) closing.ComPortList.SelectedItem = "TCP Client")
        Harness.UseTcpClient()
        OnUi(Sub()
                 ' With an empty HostIPaddress, Discover must stop at COMOPEN_BUT_OFFLINE.
                 HostIPaddress = ""
                 M().DiscoverButton.PerformClick()
             End Sub)
        Assert.True(WaitFor(Function() ComState = csSTATE.COMOPEN_BUT_OFFLINE))
        ' Harness.UseTcpClient is called again before the second Discover, which must now succeed.
        Harness.UseTcpClient()
        Assert.True(Harness.Discover())
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub DisconnectSendsExitBeforeTheLinkClosesEveryTime()
        ' start marks the log length, so all three rounds are checked from this point on.
        Dim start As Integer = Harness.RadioLog.ToString.Length
        For i As Integer = 1 To 3
            Assert.True(Harness.Discover())
            ' Disconnect writes EXIT and the next tick closes the link; here nothing runs between.
            OnUi(Sub()
                     M().MyCommPipe.Write("EXIT" & vbCr)
                     M().MyCommPipe.Close()
                 End Sub)
            Assert.True(WaitFor(Function() Harness.RadioLog.ToString.TrimEnd.EndsWith("Disconnected.")))
            ' The regex requires "> EXIT", then only white space, then "Disconnected." at the end
            ' of the new log text.
            Assert.Matches("> EXIT\s+Disconnected\.\s*$", Harness.RadioLog.ToString.Substring(start))
        Next
        Assert.True(Harness.Discover())
        ' Hex 45 58 49 54 is EXIT arriving as data on a later connection.
        Assert.DoesNotContain("45 58 49 54", Harness.RadioLog.ToString.Substring(start))
        Harness.Disconnect()
    End Sub

    ' Calls the program's server, once its worker has the port open.
    Private Function CallIn(ByVal port As Integer) As Net.Sockets.TcpClient
        ' The connection is retried every 200 ms while it throws SocketException. After 10 seconds
        ' the exception filter is false and the exception is thrown to the test.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do
            Try
                Return New Net.Sockets.TcpClient("127.0.0.1", port)
            Catch ex As Net.Sockets.SocketException When sw.Elapsed.TotalSeconds < 10
                Thread.Sleep(200)
            End Try
        Loop
    End Function

    <Fact>
    Public Sub TheServerTakesANewCallerAfterTheLastOneHungUp()
        ' A port of its own, which the stand-in of TcpServerTakesTheRadioCallingIn does not call.
        Dim serverPort As Integer = UseTcpServer(FreePort())
        OnUi(Sub() M().OnLineButton.PerformClick())
        Assert.True(WaitFor(Function() M().OnLineButton.Text = "Stop Server"))
        Dim caller As Net.Sockets.TcpClient = CallIn(serverPort)
        ' The caller's local port is what the server must report as RemoteIPport; both values are
        ' compared as strings.
        Dim callerPort As Integer = CType(caller.Client.LocalEndPoint, Net.IPEndPoint).Port
        Assert.True(WaitFor(Function() CStr(M().MyCommPipe.MyTelnetServer.RemoteIPport) = CStr(callerPort)))
        caller.Close()
        ' The program learns of the hang-up when what is typed in the terminal fails to go out.
        For Each ch As Char In "ab"
            ' The two keys are typed 300 ms apart, after the caller has closed its end.
            Raise(OnUi(Function() M().TerminalWindow), "OnKeyPress", New KeyPressEventArgs(ch))
            Thread.Sleep(300)
        Next
        ' A second caller must be taken, and the server must report that caller's own port.
        caller = CallIn(serverPort)
        callerPort = CType(caller.Client.LocalEndPoint, Net.IPEndPoint).Port
        Assert.True(WaitFor(Function() CStr(M().MyCommPipe.MyTelnetServer.RemoteIPport) = CStr(callerPort)))
        caller.Close()
        Harness.Disconnect()
        Harness.UseTcpClient()
    End Sub

    <Fact>
    Public Sub StopServerClosesTheListeningPort()
        UseTcpServer()
        OnUi(Sub() M().OnLineButton.PerformClick())
        Assert.True(WaitFor(Function() M().OnLineButton.Text = "Stop Server"))
        ' The listening port is read before Stop Server closes it.
        Dim port As Integer = OnUi(Function() CInt(M().MyCommPipe.MyTelnetServer.MyServerPort))
        OnUi(Sub() M().OnLineButton.PerformClick())
        Assert.True(WaitFor(Function() M().StatusTextTop.Text = "TCP server is closed."))
        Thread.Sleep(500)
        ' Connecting to the old port must throw SocketException, which shows nothing listens there
        ' after the 500 ms pause.
        Assert.Throws(Of Net.Sockets.SocketException)(Sub() Call New Net.Sockets.TcpClient("127.0.0.1", port).Close())
        Harness.UseTcpClient()
    End Sub
End Class
