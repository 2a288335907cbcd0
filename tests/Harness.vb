Imports System.Threading
Imports System.Net
Imports System.Net.Sockets

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as it runs for a user: the Manager form (its default instance) on a thread
''' with its own message loop, so its timers drive the state machine, and the radio stand-in on
''' 127.0.0.1. Tests act and look through OnUi, which runs on that thread.
''' </summary>
Module Harness
    Public Radio As RadioStandIn.Radio
    Public RadioLog As New LockedLog
    Public Port As Integer
    Public ConfigFile As String
    Private Marshal As Control
    Private Started As Boolean

    Public Function M() As WindowsApplication1.Manager
        Return OnUi(Function() Global.WindowsApplication1.My.MyProject.Forms.Manager)
    End Function

    Public Function OnUi(Of T)(ByVal f As Func(Of T)) As T
        Return CType(Marshal.Invoke(f), T)
    End Function

    Public Sub OnUi(ByVal a As Action)
        Marshal.Invoke(a)
    End Sub

    Public Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Double = 10) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do
            If OnUi(cond) Then Return True
            Thread.Sleep(40)
        Loop While sw.Elapsed.TotalSeconds < seconds
        Return False
    End Function

    ' Clicks the button whose text holds answer on the message box or dialog that is open.
    Public Function Answer(ByVal answerText As String, Optional ByVal seconds As Double = 10) As String
        Dim said As String = Nothing
        WaitFor(Function()
                    For Each f As Form In Application.OpenForms
                        If f.Modal Or f.GetType.Name.Contains("MessageBox") Then
                            Dim b As Button = AllControls(f).OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "").Contains(answerText))
                            If b IsNot Nothing Then
                                ' Mono draws a message box's text itself, so it is read from the form's fields.
                                said = String.Join(" ", f.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f))))
                                b.PerformClick()
                                Return True
                            End If
                        End If
                    Next
                    Return False
                End Function, seconds)
        Return said
    End Function

    ' Types a file name into the open file dialog and presses its button.
    Public Function FileDialog(ByVal file As String, ByVal button As String) As Boolean
        Return WaitFor(Function()
                           For Each f As Form In Application.OpenForms
                               Dim ok As Button = AllControls(f).OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = button)
                               Dim name As ComboBox = AllControls(f).OfType(Of ComboBox).FirstOrDefault(Function(x) x.DropDownStyle = ComboBoxStyle.DropDown)
                               If f.Modal AndAlso ok IsNot Nothing AndAlso name IsNot Nothing Then
                                   name.Text = file
                                   ok.PerformClick()
                                   Return True
                               End If
                           Next
                           Return False
                       End Function)
    End Function

    ' Raises one of a control's own events, as a user's key, mouse or drop does.
    Public Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        OnUi(Sub() GetType(Control).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {e}))
    End Sub

    Public Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ' Starts the stand-in and the program once for the whole run. A missing manager.ini is
    ' offered and written, then TCP Client is picked with the stand-in's address.
    Public Sub Start()
        If Started Then Return
        Started = True
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Radio = New RadioStandIn.Radio("RV-M7", "10042", "D45")
        Radio.Log = RadioLog
        Radio.Listen(Port)
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath, "rm-tests-" & Port)
        Environment.SetEnvironmentVariable("USERPROFILE", home)
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                Marshal = New Control
                                Dim h As IntPtr = Marshal.Handle
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ready.WaitOne()
        ' The documents folder the program builds from USERPROFILE is there, as on a user's machine.
        ConfigFile = OnUi(Function() home & "/My Documents/" & New Form().CompanyName & "/" & GetType(WindowsApplication1.Manager).Assembly.GetCustomAttributes(GetType(Reflection.AssemblyProductAttribute), False)(0).Product & "/manager.ini")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(ConfigFile))
        Marshal.BeginInvoke(New Action(Sub() Global.WindowsApplication1.My.MyProject.Forms.Manager.Show()))
        Answer("Yes")
        WaitFor(Function() M().Timer1.Enabled)
        UseTcpClient()
    End Sub

    Public Sub UseTcpClient()
        OnUi(Sub()
                 WindowsApplication1.HostIPaddress = "127.0.0.1"
                 WindowsApplication1.HostPortNumber = Port
                 M().ComPortList.SelectedItem = "TCP Client"
             End Sub)
    End Sub

    ' Discover Radio, until the stand-in's model, serial number and version are shown.
    Public Function Discover() As Boolean
        Start()
        Disconnect()
        OnUi(Sub() M().DiscoverButton.PerformClick())
        Return WaitFor(Function() WindowsApplication1.ComState = WindowsApplication1.csSTATE.READY4COMMAND AndAlso M().VersionBox.Text = Radio.Settings("ATVR"))
    End Function

    ' Runs a test with the stand-in playing another model or firmware, and puts it back after.
    Public Sub WithRadio(ByVal model As String, ByVal version As String, ByVal test As Action)
        Start()
        Radio.Model = model
        Radio.Settings("ATVR") = version
        Try
            test()
        Finally
            Radio.Model = "RV-M7"
            Radio.Settings("ATVR") = "D45"
            Disconnect()
        End Try
    End Sub

    Public Sub Disconnect()
        If OnUi(Function() WindowsApplication1.ComState <> WindowsApplication1.csSTATE.IDLE) Then OnUi(Sub() M().DiscoverButton.PerformClick())
        WaitFor(Function() WindowsApplication1.ComState = WindowsApplication1.csSTATE.IDLE And Not M().MyCommPipe.Connected)
        Thread.Sleep(400)
    End Sub

    ' The stand-in writes its log on its own threads while the tests read it, so both take one lock.
    Public Class LockedLog
        Inherits IO.StringWriter

        Public Overrides Sub Write(ByVal value As Char)
            SyncLock Me
                MyBase.Write(value)
            End SyncLock
        End Sub

        Public Overrides Sub Write(ByVal buffer() As Char, ByVal index As Integer, ByVal count As Integer)
            SyncLock Me
                MyBase.Write(buffer, index, count)
            End SyncLock
        End Sub

        Public Overrides Sub Write(ByVal value As String)
            SyncLock Me
                MyBase.Write(value)
            End SyncLock
        End Sub

        Public Overrides Function ToString() As String
            SyncLock Me
                Return MyBase.ToString
            End SyncLock
        End Function
    End Class
End Module
