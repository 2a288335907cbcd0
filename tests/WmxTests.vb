Imports WindowsApplication1

''' <summary>
''' The WMX window, the serial viewer, the ID list and the Display Parser, with the stand-in in
''' data mode answering WMX frames as the addressed radio.
''' </summary>
Public Class WmxTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test. It starts the
    ''' harness, drops any link, goes online through the main form's button and waits until ComState
    ''' reports the radio connected, so each test begins from a fresh connection.
    ''' </summary>
    Public Sub New()
        Harness.Start()
        Harness.Disconnect()
        OnUi(Sub() M().OnLineButton.PerformClick())
        Assert.True(WaitFor(Function() ComState = csSTATE.RADIO_IS_CONNECTED))
    End Sub

    ''' <summary>
    ''' Reuses the application's default WMX instance, which outlives a single test, so the
    ''' received-message grid and the ID table are cleared before returning. The wait for SendButton
    ''' to become enabled is what the tests take as the window being ready to send.
    ''' </summary>
    Private Function OpenWmx() As WMX
        Dim w As WMX = OnUi(Function()
                                Dim f As WMX = Global.WindowsApplication1.My.MyProject.Forms.WMX
                                f.Show()
                                f.ClearButton.PerformClick()
                                f.tbl_ID.Rows.Clear()
                                Return f
                            End Function)
        Assert.True(WaitFor(Function() w.SendButton.Enabled))
        Return w
    End Function

    ''' <summary>
    ''' Flattens each received row except the new-row placeholder into Source|RSSI|Control|Data,
    ''' trimming trailing NUL characters from Source and Data so the strings compare exactly with
    ''' the expected ones.
    ''' </summary>
    Private Function Rows(ByVal w As WMX) As List(Of String)
        Return OnUi(Function() w.RxMessageView.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("Source").Value).TrimEnd(ChrW(0)) & "|" & CStr(r.Cells("RSSI").Value) & "|" & CStr(r.Cells("Control").Value) & "|" & CStr(r.Cells("Data").Value).TrimEnd(ChrW(0))).ToList)
    End Function

    <Fact>
    Public Sub DataAndCommandFramesAreAnsweredAndListed()
        Dim w As WMX = OpenWmx()
        OnUi(Sub()
                 w.BinaryDebugCheck.Checked = True
                 w.FrameFormat.SelectedIndex = 0
                 w.DestinationBox.Text = "0005"
                 w.MessageText.Text = "hi" & ChrW(13) & "there"
                 w.SendButton.PerformClick()
             End Sub)
        Assert.True(WaitFor(Function() Rows(w).Count = 1))
        Assert.Contains("WMX frame 40 to 0005 from 0: hi" & vbCr & "there", Harness.RadioLog.ToString)
        ' The CR goes out escaped as the two bytes FF F2, and nothing follows the EOT.
        Assert.Contains("68 69 FF F2 74 68 65 72 65 10 03 04 " & Environment.NewLine & "WMX frame", Harness.RadioLog.ToString)
        Assert.DoesNotContain("00 00 ", Harness.RadioLog.ToString)
        Assert.Equal("0005|-87|66|hi" & vbCr & "there", Rows(w)(0))
        OnUi(Sub()
                 w.FrameFormat.SelectedIndex = 1
                 w.MessageText.Text = "ATVR"
                 w.SendButton.PerformClick()
             End Sub)
        Assert.True(WaitFor(Function() Rows(w).Count = 2))
        ' Row 0 now holds the reply to ATVR while the first reply has moved down, so newer rows
        ' are listed above older ones.
        Assert.Equal("0005|-87|69|D45", Rows(w)(0))
        Dim viewer As SerialViewer = OnUi(Function() Global.WindowsApplication1.My.MyProject.Forms.SerialViewer)
        Assert.True(OnUi(Function() viewer.Visible AndAlso viewer.DataGridViewTX.Rows.Count > 1 AndAlso viewer.DataGridViewRX.Rows.Count > 1))
        ' Cleared again because the default form instance keeps this setting into later tests.
        OnUi(Sub() w.BinaryDebugCheck.Checked = False)
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub AutoSendCoversTheIdRangeAndTheIdListCountsThem()
        Dim w As WMX = OpenWmx()
        OnUi(Sub()
                 w.FrameFormat.SelectedIndex = 0
                 w.MessageText.Text = "auto"
                 w.FirstID.Text = "0001"
                 w.LastID.Text = "0003"
                 ' Clamped into the control's Minimum..Maximum, so 300 is used only where the
                 ' control allows it and an out-of-range Value is never assigned.
                 w.AutoInterval.Value = Math.Max(w.AutoInterval.Minimum, Math.Min(w.AutoInterval.Maximum, 300))
                 w.StartAuto.PerformClick()
             End Sub)
        ' Four rows from three IDs means at least one ID has answered more than once; the second
        ' argument gives this wait a longer limit.
        Assert.True(WaitFor(Function() Rows(w).Count >= 4, 20))
        ' A second click on StartAuto stops the run before the rows are sampled.
        OnUi(Sub() w.StartAuto.PerformClick())
        Dim sources As List(Of String) = Rows(w).Select(Function(r) r.Split("|"c)(0)).ToList
        Assert.Equal({"0001", "0002", "0003"}, sources.Distinct.OrderBy(Function(x) x).ToArray)
        ' The double-click is raised straight through the group's OnMouseDoubleClick, and the ID
        ' list it opens is then found among the open forms.
        Harness.Raise(OnUi(Function() w.FrameTypeGroup), "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
        Dim list As DataGridView = OnUi(Function() Application.OpenForms.OfType(Of IDlist).First.DataGridView1)
        Dim counts = OnUi(Function() list.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToDictionary(Function(r) CStr(r.Cells("ID").Value), Function(r) CInt(r.Cells("IDcount").Value)))
        ' Every listed row must be counted under its source ID: the counts add up to the row
        ' total, and 0001's count equals its own rows.
        Assert.Equal(sources.Count, counts.Values.Sum)
        Assert.Equal(sources.Where(Function(x) x = "0001").Count, counts("0001"))
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub AFrameCutShortIsDroppedAfterItsTime()
        Dim w As WMX = OpenWmx()
        ' An error is detected as any change from this baseline text, not as a particular number.
        Dim errors As String = OnUi(Function() w.ErrCount.Text)
        ' This frame stops after the STX and one data byte with no terminator, so the wait below
        ' passes only once the window abandons it and counts an error.
        Harness.Radio.SendBytes(New Byte() {1, &H42, AscW("7"), AscW("!"), AscW("0"), 2, AscW("x")})
        Assert.True(WaitFor(Function() w.ErrCount.Text <> errors, 5))
        Harness.Radio.SendBytes(New Byte() {1, &H42, AscW("0"), AscW("!"), AscW("9"), AscW("$"), AscW("5"), 2, &HFF, &HFC, AscW("y"), &H10, 3, 4})
        ' The complete frame must give the only row, so no bytes of the abandoned frame are joined
        ' to it. Source is the text after !, RSSI is the digits after $ shown negative, and the
        ' escaped pair before y arrives in Data as character 3.
        Assert.True(WaitFor(Function() Rows(w).Count = 1))
        Assert.Equal("9|-5|66|" & ChrW(3) & "y", Rows(w)(0))
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub TheFilterPassesTheHexIdsInItsRange()
        Dim w As WMX = OpenWmx()
        OnUi(Sub()
                 w.FirstID.Text = "0001"
                 w.LastID.Text = "000F"
                 w.CB_Filter.Checked = True
             End Sub)
        ' With the range read as hex, 0010 is 16 and lies above 000F (15), while 000A is 10 and
        ' lies inside, so only 000A may be listed.
        For Each source As String In {"0010", "000A"}
            Harness.Radio.SendBytes({CByte(1), CByte(&H42), CByte(AscW("0")), CByte(AscW("!"))}.Concat(Text.Encoding.ASCII.GetBytes(source)).Concat({CByte(AscW("$")), CByte(AscW("5")), CByte(2), CByte(AscW("z")), CByte(&H10), CByte(3), CByte(4)}).ToArray)
        Next
        Assert.True(WaitFor(Function() Rows(w).Count > 0))
        ' WaitFor returns as soon as the first row appears, so the pause gives a wrongly passed
        ' 0010 frame time to show up before the exact comparison.
        Threading.Thread.Sleep(300)
        Assert.Equal({"000A|-5|66|z"}, Rows(w))
        ' Unchecked so the shared window does not filter the frames of later tests.
        OnUi(Sub() w.CB_Filter.Checked = False)
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub TheSerialViewerKeepsEachCodesColourAsItScrolls()
        Dim viewer As SerialViewer = OnUi(Function()
                                              Dim v As SerialViewer = Global.WindowsApplication1.My.MyProject.Forms.SerialViewer
                                              v.Show()
                                              v.ClearButton.PerformClick()
                                              Return v
                                          End Function)
        ' One hundred 'A' bytes followed by the byte 5. That last byte is expected at column 99 of
        ' row 1, shown as 0x5 on pink, while the A beside it in column 98 stays white.
        Harness.Radio.SendBytes(Enumerable.Repeat(CByte(AscW("A")), 100).Concat({CByte(5)}).ToArray)
        Assert.True(WaitFor(Function() CStr(viewer.DataGridViewRX(99, 1).Value) = "0x5"))
        Assert.Equal(Drawing.Color.Pink, OnUi(Function() viewer.DataGridViewRX(99, 1).Style.BackColor))
        Assert.Equal(Drawing.Color.White, OnUi(Function() viewer.DataGridViewRX(98, 1).Style.BackColor))
        ' Hidden rather than closed, so the default instance is not disposed.
        OnUi(Sub() viewer.Hide())
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub DisplayParserDecodesAnAuxrfReport()
        OnUi(Sub()
                 ' The Display Parser item is reached after switching to the expert menu;
                 ' BasicMenuItem at the end switches back.
                 M().ExpertMenuItem.PerformClick()
                 M().DisplayParserTSMI.PerformClick()
             End Sub)
        Dim p As DisplayParser = OnUi(Function() M().MyDisplayParser)
        OnUi(Sub() p.RTB_Parser.Clear())
        ' Two reports back to back, the second's SOH right after the first's terminator.
        Harness.Radio.SendBytes(New Byte() {1, &H31, &H41, &H45, &HB5, &H4D, &H39, 5, &H20, 4, 1, &H31, &H41, &H45, &HAA, &H4D, &H39, 5, &H20, 4, &H20})
        ' The two reports differ only in their fifth byte (&HB5 and &HAA), so each RSSI value must
        ' come from its own report; a trailing &H20 follows the second terminator.
        Assert.True(WaitFor(Function() p.RTB_Parser.Text.Contains("RSSI=-53") And p.RTB_Parser.Text.Contains("RSSI=-42")))
        Dim text As String = OnUi(Function() p.RTB_Parser.Text)
        Assert.Contains("Function: OTA Data Bytes", text)
        Assert.Contains("Protocol: EchoLink", text)
        OnUi(Sub()
                 p.Hide()
                 M().BasicMenuItem.PerformClick()
             End Sub)
        Harness.Disconnect()
    End Sub
End Class
