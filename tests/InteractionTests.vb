Imports WindowsApplication1
Imports System.Reflection

''' <summary>
''' The Interaction tab, the terminal, file send, the factory box, the Tech Table and OFF, against
''' the stand-in.
''' </summary>
Public Class InteractionTests
    Public Sub New()
        Harness.Start()
    End Sub

    ''' <summary>
    ''' Type feeds the text to the control one character at a time through its protected OnKeyPress,
    ''' so a vbCr or an Escape in the text arrives as its own key press, in order.
    ''' </summary>
    Private Sub Type(ByVal c As Control, ByVal text As String)
        For Each ch As Char In text
            Raise(c, "OnKeyPress", New KeyPressEventArgs(ch))
        Next
    End Sub

    ''' <summary>
    ''' The check on Harness.RadioLog is handed to WaitFor with the given seconds, 10 by default,
    ''' and the Boolean result is returned so callers can assert on it.
    ''' </summary>
    Private Function Heard(ByVal text As String, Optional ByVal seconds As Double = 10) As Boolean
        Return WaitFor(Function() Harness.RadioLog.ToString.Contains(text), seconds)
    End Function

    ' The buttons used here sit on the Interaction tab, which the user opens first.
    Private Sub Discover()
        ' Discover must succeed before the tab changes, so a test stops here rather than clicking
        ' buttons without a link.
        Assert.True(Harness.Discover())
        OnUi(Sub() M().Interaction.SelectedTab = M().InteractionTab)
    End Sub

    ''' <summary>
    ''' Disconnect comes first, so the OnLineButton click always starts from no link; the method
    ''' returns only after ComState reaches RADIO_IS_CONNECTED, the Connect link that LinkTests
    ''' shows has ConnectedInCommandMode false.
    ''' </summary>
    Private Sub ConnectTransparent()
        Harness.Disconnect()
        OnUi(Sub() M().OnLineButton.PerformClick())
        Assert.True(WaitFor(Function() ComState = csSTATE.RADIO_IS_CONNECTED))
    End Sub

    <Fact>
    Public Sub PingShowsTheReportOrTheTimeout()
        ' ID 0043 is added to AbsentIDs so the second ping gets no answer, while 0042 gets a
        ' report; the expected "OK. From 42 (-87dBm)" shows the ID as a number without its leading
        ' zeros.
        Harness.Radio.AbsentIDs.Add("0043")
        Discover()
        OnUi(Sub()
                 M().PingIDbox.Text = "0042"
                 M().PingButton.PerformClick()
             End Sub)
        ' The second argument is the PingResult text read now, so a failed wait reports what the
        ' box held.
        Assert.True(WaitFor(Function() M().PingResult.Text = "OK. From 42 (-87dBm)"), OnUi(Function() M().PingResult.Text))
        OnUi(Sub()
                 M().PingIDbox.Text = "0043"
                 M().PingButton.PerformClick()
             End Sub)
        Assert.True(WaitFor(Function() M().PingResult.Text = "Timed Out. No Response."), OnUi(Function() M().PingResult.Text))
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub PingReportParsing()
        ' Both values change only through ParseRPRresponse's arguments, so these starting values
        ' show whether the parser filled them.
        Dim from As Integer = 0
        Dim text As String = ""
        OnUi(Sub()
                 ' Lines is filled from index 1 and TotalLines is set to 4, so the parser must
                 ' skip "junk" before "<RPR>". The expected result takes 123 from "FROM=0123",
                 ' without the leading zero, and "-91" from the text before "</RPR>".
                 Lines(1) = "junk"
                 Lines(2) = "<RPR>"
                 Lines(3) = "FROM=0123"
                 Lines(4) = "-91</RPR>"
                 NewComms.TotalLines = 4
                 ParseRPRresponse(from, text)
             End Sub)
        Assert.Equal(123, from)
        Assert.Equal("-91", text)
    End Sub

    <Fact>
    Public Sub StatisticsAreShownInTheTerminal()
        Discover()
        OnUi(Sub() M().GPSStatisticsButton.PerformClick())
        ' Commands the radio receives appear in RadioLog with a "> " prefix, which is the form
        ' every Heard check in these tests expects.
        Assert.True(Heard("> Stat 1"))
        Assert.True(WaitFor(Function() M().TerminalWindow.Text.Contains("Statistics 1")))
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub TerminalKeysReachTheRadioAndEscapeClears()
        ' Harness.Discover is called directly without the tab switch, because only the terminal is
        ' used here.
        Assert.True(Harness.Discover())
        Dim term As Control = OnUi(Function() M().TerminalWindow)
        Type(term, "ATSL" & vbCr)
        ' The expected log has "> ATVR" and "> ATSL" on consecutive lines, so the typed line must
        ' be the next command after ATVR.
        Assert.True(Heard("> ATVR" & Environment.NewLine & "> ATSL"))
        ' The terminal must show 10042 from the radio's reply before Escape is tested.
        Assert.True(WaitFor(Function() M().TerminalWindow.Text.Contains("10042")))
        ' ChrW(27) is the Escape character, and after it the terminal text must be empty.
        Type(term, ChrW(27))
        Assert.Equal("", OnUi(Function() M().TerminalWindow.Text))
        ' A left double click at point (5, 5) inside the terminal must make MyTerminal visible.
        Raise(term, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
        Assert.True(OnUi(Function() MyTerminal.Visible))
        Harness.Disconnect()
        ' The discovered link is dropped and a Connect link is opened, so the PPP button is
        ' pressed over a transparent connection; within 5 seconds the log must hold "+++ command
        ' mode" followed by a newline.
        ConnectTransparent()
        OnUi(Sub() MyTerminal.PPPbutton.PerformClick())
        Assert.True(Heard("+++ command mode" & Environment.NewLine, 5))
        ' The program's exit closes the terminal window; the user's own close only hides it.
        For Each reason As CloseReason In {CloseReason.ApplicationExitCall, CloseReason.UserClosing}
            Dim closing As New FormClosingEventArgs(reason, False)
            ' OnFormClosing is protected on Form, so reflection invokes it on MyTerminal; the test
            ' then reads Cancel back from the same args object.
            OnUi(Sub() GetType(Form).GetMethod("OnFormClosing", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(MyTerminal, {closing}))
            Assert.Equal(reason = CloseReason.UserClosing, closing.Cancel)
        Next
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub DroppedFileIsSentLineByLine()
        ' The file name carries Harness.Port, so each harness port writes its own temp file.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, "lines-" & Harness.Port & ".txt")
        ' The file's bytes are 41 42 0A 43 0A, which is the hex string Heard waits for; the LF
        ' line ends must go out unchanged.
        IO.File.WriteAllText(file, "AB" & vbLf & "C" & vbLf)
        ConnectTransparent()
        ' A FileDrop DataObject holding the one path is raised as OnDragDrop on the terminal, and
        ' a FileTransmit form must then be open; the first open one is taken.
        Dim data As New DataObject(DataFormats.FileDrop, New String() {file})
        Raise(OnUi(Function() M().TerminalWindow), "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        Dim sender As FileTransmit = OnUi(Function() Application.OpenForms.OfType(Of FileTransmit).First)
        OnUi(Sub() sender.sendButton.PerformClick())
        Assert.True(Heard("41 42 0A 43 0A "))
        ' The form is closed only after sendButton is visible again.
        Assert.True(WaitFor(Function() sender.sendButton.Visible))
        OnUi(Sub() sender.Close())
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub FactoryFunctionsSendTheirCommands()
        ' ATRT is set to 7 on Harness.Radio, and RadioTypeBox must show it once the factory read
        ' has run.
        Harness.Radio.Settings("ATRT") = "7"
        Discover()
        ' All four buttons are clicked in a single UI call. Each Heard below searches the whole
        ' log, so the four commands are checked for presence, not for order.
        OnUi(Sub()
                 M().FactoryBox.Visible = True
                 M().TXRandomButton.PerformClick()
                 M().PO10Button.PerformClick()
                 M().FactoryReadButton.PerformClick()
                 M().Ch5button.PerformClick()
             End Sub)
        Assert.True(Heard("> ATTD 1"))
        Assert.True(Heard("> ATPO 10"))
        Assert.True(Heard("> ATRA"))
        Assert.True(Heard("> ATFX 5"))
        ' After the read, CarrierDetectThreshold must be enabled and hold -110.
        Assert.True(WaitFor(Function() M().CarrierDetectThreshold.Enabled AndAlso M().CarrierDetectThreshold.Value = -110))
        Assert.Equal("7", OnUi(Function() M().RadioTypeBox.Text))
        ' A value typed into the Carr det spinner goes to the radio.
        OnUi(Sub() M().CarrierDetectThreshold.Focus())
        ' The value is changed only once the spinner has focus and ComState is READY4COMMAND; the
        ' command expected afterwards is "> ATRA -90".
        Assert.True(WaitFor(Function() M().CarrierDetectThreshold.Focused AndAlso ComState = csSTATE.READY4COMMAND))
        OnUi(Sub() M().CarrierDetectThreshold.Value = -90)
        Assert.True(Heard("> ATRA -90"))
        ' The last channel's test frequencies.
        OnUi(Sub() M().TestChannel.Value = 6)
        ' TestChannel 6 matches FreqTree.Nodes(5), so the spinner counts from 1 while node indexes
        ' count from 0. RXfreq shows "RX", two spaces, then the text of that channel's first child
        ' node.
        Assert.Equal("RX  " & OnUi(Function() M().FreqTree.Nodes(5).Nodes(0).Text), OnUi(Function() M().RXfreq.Text))
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub TechTableSendsRowsAndKeepsThem()
        ' The rows are sent over a Connect link opened first.
        ConnectTransparent()
        Dim table As DefaultValues = OnUi(Function()
                                              ' My.Forms hands back the same DefaultValues
                                              ' instance until it is closed and disposed. The
                                              ' reopen below therefore gets a new form, and its
                                              ' rows must come from the saved file.
                                              Dim t As DefaultValues = Global.WindowsApplication1.My.MyProject.Forms.DefaultValues
                                              t.Show()
                                              t.ValuesGrid.Rows.Clear()
                                              ' The expected bytes begin 01 41 0D, so the RAW
                                              ' value "\s0x41\r" goes out as those three bytes.
                                              ' Row 1 goes out as "ATMY 0077" plus CR, which is 41
                                              ' 54 4D 59 20 30 30 37 37 0D.
                                              t.ValuesGrid.Rows.Add("RAW", "\s0x41\r", "Send")
                                              t.ValuesGrid.Rows.Add("ATMY", "0077", "Send")
                                              ' A long table, past a hundred rows.
                                              For i As Integer = 3 To 119
                                                  t.ValuesGrid.Rows.Add("ATHP", i.ToString, "Send")
                                              Next
                                              Return t
                                          End Function)
        ' OnCellContentClick is protected, so reflection invokes it with column 2, the "Send"
        ' cell, on the given row.
        Dim click = Sub(row As Integer) OnUi(Sub() GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(table.ValuesGrid, {New DataGridViewCellEventArgs(2, row)}))
        click(0)
        click(1)
        Assert.True(Heard("01 41 0D 41 54 4D 59 20 30 30 37 37 0D "))
        ' A row that has been sent has its first cell colored LightSkyBlue, and WhiteButton must
        ' turn it back to White.
        Assert.Equal(Drawing.Color.LightSkyBlue, OnUi(Function() table.ValuesGrid.Rows(0).Cells(0).Style.BackColor))
        OnUi(Sub() table.WhiteButton.PerformClick())
        Assert.Equal(Drawing.Color.White, OnUi(Function() table.ValuesGrid.Rows(0).Cells(0).Style.BackColor))
        OnUi(Sub()
                 ' BUT_Save writes the grid before the form closes; the file it writes is named by
                 ' GridValFname and is deleted at the end of the test.
                 table.BUT_Save.PerformClick()
                 table.Close()
             End Sub)
        Dim again As DefaultValues = OnUi(Function()
                                              Dim t As DefaultValues = Global.WindowsApplication1.My.MyProject.Forms.DefaultValues
                                              t.Show()
                                              Return t
                                          End Function)
        Assert.Equal("ATMY", OnUi(Function() again.ValuesGrid.Rows(1).Cells(0).Value))
        Assert.Equal("0077", OnUi(Function() again.ValuesGrid.Rows(1).Cells(1).Value))
        Assert.Equal("119", OnUi(Function() again.ValuesGrid.Rows(118).Cells(1).Value))
        OnUi(Sub() again.Close())
        IO.File.Delete(again.GridValFname)
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub OffIsSentOnALocatorModel()
        ' WithRadio runs the body against an "RV-M7-PL" radio reporting version "D45".
        Harness.WithRadio("RV-M7-PL", "D45", Sub()
            Assert.True(Harness.Discover())
            ' The check passes if OFFbutton is visible or if the selected tab is not named
            ' "PLtab".
            Assert.True(OnUi(Function() M().OFFbutton.Visible Or M().Interaction.SelectedTab.Name <> "PLtab"))
            OnUi(Sub() M().OFFbutton.PerformClick())
            Assert.True(Heard("> OFF"))
            ' After OFF, CurrentOperation must equal POWERINGDOWN, compared as Integer values.
            Assert.Equal(CInt(MACHINESTATES.POWERINGDOWN), OnUi(Function() CurrentOperation))
        End Sub)
    End Sub

    ' Band Scope, confirmed, with a fresh log file whose path comes back in log.
    Private Function OpenBandScope(ByRef log As String) As Spectrum
        Discover()
        ' BeginInvoke queues the click, so the UI call returns while the confirming message box is
        ' still up; Harness.Answer("OK") is then called from the test thread.
        OnUi(Sub() M().BeginInvoke(New Action(Sub() M().BandScopeButton.PerformClick())))
        Harness.Answer("OK")
        ' The form loads once the message box has closed; a click before that would be undone.
        Assert.True(WaitFor(Function() Application.OpenForms.OfType(Of Spectrum).Any(Function(f) f.Visible)))
        ' The log path joins LogFilePath and LogFileName with backslashes turned into slashes. An
        ' older log is deleted, so the checks below see only this run's lines.
        log = OnUi(Function() LogFilePath & LogFileName).Replace("\", "/")
        If IO.File.Exists(log) Then IO.File.Delete(log)
        ' The Spectrum form is taken from My.Forms, the instance the button opened.
        Return OnUi(Function() Global.WindowsApplication1.My.MyProject.Forms.Spectrum)
    End Function

    <Fact>
    Public Sub BandScopeSweepsLogsAndRestoresTheFrequency()
        Dim log As String = Nothing
        Dim scope As Spectrum = OpenBandScope(log)
        OnUi(Sub()
                 ' Seven points are swept around 451.000. The wait ends when the second comma
                 ' field of the log holds 7 distinct values, or after 60 seconds.
                 scope.CenterFreq.Text = "451.000"
                 scope.NumberOfFreq.Value = 7
                 scope.DiskLogCheck.Checked = True
                 scope.StartButton.PerformClick()
             End Sub)
        Assert.True(WaitFor(Function() IO.File.Exists(log) AndAlso IO.File.ReadAllLines(log).Select(Function(l) l.Split(","c)(1).Trim).Distinct.Count = 7, 60))
        ' A second click on StartButton stops the sweep before the log is read.
        OnUi(Sub() scope.StartButton.PerformClick())
        ' Each line: time, point, frequency, level. The carrier at 451.000 MHz, point 4, stands
        ' out; a reading that misses its point's wait may land on a neighbour.
        Dim readings = IO.File.ReadAllLines(log).Select(Function(l) l.Split(","c)).OrderByDescending(Function(f) Val(f(3))).ToList
        ' The strongest line must be point 4, give or take one.
        Assert.InRange(CInt(readings.First()(1)), 3, 5)
        ' The strongest reading must beat the weakest by more than 20.
        Assert.True(Val(readings.First()(3)) > Val(readings.Last()(3)) + 20)
        OnUi(Sub() scope.ExitButton.PerformClick())
        ' On exit, the frequency from the first channel's first node must be sent as "ATFR", two
        ' spaces, then that text.
        Assert.True(Heard("> ATFR  " & OnUi(Function() M().FreqTree.Nodes(0).Nodes(0).Text)))
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub BandScopeChannelModeLogsEachChannelsFrequencyAndExitLeavesThemAsTheyWere()
        ' Harness.Radio.RX counts channels from 1, so channel 3 is set to 451.0 and the log line
        ' for point 3 must carry that frequency.
        Harness.Radio.RX(3) = 451.0
        Dim log As String = Nothing
        Dim scope As Spectrum = OpenBandScope(log)
        ' The channels as read from the radio, and as the radio holds them.
        OnUi(Sub() M().ReadButton.PerformClick())
        Assert.True(WaitFor(Function() M().StatusTextTop.Text.StartsWith("Radio Read"), 30))
        ' before joins every RX value with the ATHP setting. After exit the same string must come
        ' back exactly, so the channel sweep leaves the radio's channels and that setting
        ' unchanged.
        Dim before As String = String.Join(" ", Harness.Radio.RX) & Harness.Radio.Settings("ATHP")
        OnUi(Sub()
                 scope.Channelized.Checked = True
                 scope.DiskLogCheck.Checked = True
                 scope.StartButton.PerformClick()
             End Sub)
        ' The sweep is stopped as soon as any log line has 3 in its point field.
        Assert.True(WaitFor(Function() IO.File.Exists(log) AndAlso IO.File.ReadAllLines(log).Any(Function(l) l.Split(","c)(1).Trim = "3"), 60))
        ' heard marks the current log length, so only commands sent from the exit onward are
        ' searched.
        Dim heard As Integer = Harness.RadioLog.ToString.Length
        OnUi(Sub()
                 scope.StartButton.PerformClick()
                 scope.Channelized.Checked = False
                 scope.ExitButton.PerformClick()
             End Sub)
        Assert.True(WaitFor(Function() Harness.RadioLog.ToString.Substring(heard).Contains("> ATFR ")))
        ' The sleep gives any command sent after ATFR time to arrive before the radio's values are
        ' compared.
        Threading.Thread.Sleep(300)
        Assert.Equal(before, String.Join(" ", Harness.Radio.RX) & Harness.Radio.Settings("ATHP"))
        Dim third = IO.File.ReadAllLines(log).Select(Function(l) l.Split(","c)).First(Function(f) f(1).Trim = "3")
        ' The line for point 3 must hold 451.0 as its frequency and -60 as its level, rounded by
        ' CInt.
        Assert.Equal(451.0, Val(third(2)))
        Assert.Equal(-60, CInt(Val(third(3))))
        Harness.Disconnect()
    End Sub
End Class
