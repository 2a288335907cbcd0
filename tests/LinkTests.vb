Imports WindowsApplication1

''' <summary>
''' Reaching the radio: Connect and Disconnect, the password box, the TCP Server method and the
''' link settings kept in manager.ini.
''' </summary>
Public Class LinkTests
    Public Sub New()
        Harness.Start()
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub ConnectOpensTheLinkTransparentlyAndDisconnectClosesIt()
        OnUi(Sub() M().OnLineButton.PerformClick())
        Assert.True(WaitFor(Function() ComState = csSTATE.RADIO_IS_CONNECTED AndAlso M().OnLineButton.Text = "Disconnect"))
        Assert.False(OnUi(Function() ConnectedInCommandMode))
        OnUi(Sub() M().OnLineButton.PerformClick())
        Assert.True(WaitFor(Function() ComState = csSTATE.IDLE AndAlso Not M().MyCommPipe.Connected))
        Assert.True(WaitFor(Function() Harness.RadioLog.ToString.EndsWith("Disconnected." & vbCrLf) Or Harness.RadioLog.ToString.EndsWith("Disconnected." & vbLf)))
    End Sub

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
        Harness.Radio.PassWord = ""
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub WrongPasswordFails()
        Assert.True(EnterPassWord("wrong"))
        Assert.True(WaitFor(Function() ComState = csSTATE.IDLE, 20))
        Harness.Radio.PassWord = ""
        Assert.False(OnUi(Function() ConnectedInCommandMode))
        Assert.True(Harness.Discover())
    End Sub

    <Fact>
    Public Sub TcpServerTakesTheRadioCallingIn()
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim serverPort As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        OnUi(Sub()
                 M().ComPortList.SelectedItem = "TCP Server"
                 M().COMbits.Value = serverPort
             End Sub)
        Assert.Equal(serverPort, OnUi(Function() HostPortNumber))
        OnUi(Sub() M().DiscoverButton.PerformClick())
        Assert.True(WaitFor(Function() M().OnLineButton.Text = "Stop Server"))
        Dim caller As New RadioStandIn.Radio("RV-M7-GX", "20077", "D45")
        caller.Log = IO.TextWriter.Null
        caller.ConnectTo("127.0.0.1", serverPort)
        Assert.True(WaitFor(Function() ComState = csSTATE.READY4COMMAND AndAlso M().SerialBox.Text = "20077", 15))
        Assert.Equal("RV-M7-GX", OnUi(Function() M().ModelNumBox.Text))
        Harness.Disconnect()
        Harness.UseTcpClient()
    End Sub

    <Fact>
    Public Sub LinkSettingsComeBackAfterARestart()
        Dim closing As Manager = M()
        OnUi(Sub()
                 closing.ComPortList.SelectedItem = "TCP Server"
                 closing.COMbits.Value = 4321
                 ' The program ends when its window closes; here the window's timer is stopped too.
                 closing.Close()
                 closing.Timer1.Stop()
                 HostPortNumber = 23
                 Global.WindowsApplication1.My.MyProject.Forms.Manager.Show()
             End Sub)
        Assert.Contains("CommMode, TCPserver", IO.File.ReadAllText(Harness.ConfigFile))
        Assert.Equal("TCP Server", OnUi(Function() M().ComPortList.Text))
        Assert.Equal(4321, OnUi(Function() HostPortNumber))
        Assert.Equal(CommunicationPipe.CommunicationMethod.TCPserver, OnUi(Function() M().MyCommPipe.MyCommMethod))
        Harness.UseTcpClient()
    End Sub
End Class
