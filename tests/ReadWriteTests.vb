Imports WindowsApplication1

''' <summary>
''' Read Settings From Radio and Store Updates to Radio against the stand-in.
''' </summary>
Public Class ReadWriteTests
    ''' <summary>
    ''' The constructor leaves any link open, so each test calls Discover or WithRadio itself.
    ''' </summary>
    Public Sub New()
        Harness.Start()
    End Sub

    Private Sub ReadAll()
        OnUi(Sub() M().ReadButton.PerformClick())
        ' The wait accepts any status beginning "Radio Read", and the next line demands the
        ' success text, so a failed read fails with its status shown.
        Assert.True(WaitFor(Function() M().StatusTextTop.Text.StartsWith("Radio Read"), 30), OnUi(Function() M().StatusTextTop.Text))
        Assert.Equal("Radio Read was successful.", OnUi(Function() M().StatusTextTop.Text))
    End Sub

    Private Sub Store()
        ' Store waits for WriteButton to be enabled before clicking, then checks the status the
        ' same way ReadAll does.
        Assert.True(WaitFor(Function() M().WriteButton.Enabled))
        OnUi(Sub() M().WriteButton.PerformClick())
        Assert.True(WaitFor(Function() M().StatusTextTop.Text.StartsWith("Radio write"), 30), OnUi(Function() M().StatusTextTop.Text))
        Assert.Equal("Radio write was successful.", OnUi(Function() M().StatusTextTop.Text))
    End Sub

    <Fact>
    Public Sub ReadFillsTheTabs()
        ' Each radio value maps to a visible result: ATL 1 shows "LEDs disabled", ATBD 5 shows
        ' "38400", and RX(2) lands in FreqTree.Nodes(1).Nodes(0).
        Harness.Radio.Settings("ATMY") = "0ABC"
        Harness.Radio.Settings("ATBD") = "5"
        Harness.Radio.Settings("ATXR") = "1"
        Harness.Radio.Settings("TOID") = "7E42"
        Harness.Radio.Settings("ATPO") = "73"
        Harness.Radio.Settings("ATL") = "1"
        Harness.Radio.RX(2) = 451.5
        Harness.Radio.Repeater(1) = "0012 00FF 0034 FFFF"
        Assert.True(Harness.Discover())
        ReadAll()
        Assert.Equal("0ABC", OnUi(Function() M().MyIDBox.Text))
        Assert.Equal("7E42", OnUi(Function() M().TOIDbox.Text))
        Assert.Equal(73D, OnUi(Function() M().PowerOutputSetting.Value))
        Assert.Equal("LEDs disabled", OnUi(Function() M().LEDcombo.Text))
        Assert.Equal("38400", OnUi(Function() M().Serial1BaudList.Text))
        Assert.Equal("451.5", OnUi(Function() M().FreqTree.Nodes(1).Nodes(0).Text))
        Assert.True(OnUi(Function() M().RepeatEnable.Checked))
        ' The first table entry must read from 0012 to 0034, the first and third IDs in the
        ' Repeater(1) string.
        Assert.Equal("0012", OnUi(Function() CurrentRadio.Repeater.TableEntries(0).FromID))
        Assert.Equal("0034", OnUi(Function() CurrentRadio.Repeater.TableEntries(0).ToID))
        OnUi(Sub() M().Interaction.SelectedTab = M().TabPage2)
        Assert.True(OnUi(Function() M().Visible AndAlso M().RepeatEnable.Checked))
        ' TOID is set back to 1000 so later tests find it as it was.
        Harness.Radio.Settings("TOID") = "1000"
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub StoreSendsTheEditedValues()
        Assert.True(Harness.Discover())
        ReadAll()
        OnUi(Sub()
                 ' Each edit is paired with an Update box ticked in the same call: Update2 after
                 ' the ID, Update1 after the frequency and Update9 after the repeater cell.
                 M().MyIDBox.Text = "0DEF"
                 M().Update2.Checked = True
                 M().Serial1BaudList.SelectedIndex = 2
                 M().FreqTree.Nodes(0).Nodes(0).Text = "452.125"
                 M().FreqTree.Nodes(0).Nodes(0).Checked = True
                 M().Update1.Checked = True
                 ' Row 1 gets "**12", and afterward Harness.Radio.Repeater(2) must begin "0012
                 ' 00FF".
                 M().RepeaterGrid(0, 1).Value = "**12"
                 M().Update9.Checked = True
             End Sub)
        Store()
        Assert.Equal("0DEF", Harness.Radio.Settings("ATMY"))
        Assert.Equal("2", Harness.Radio.Settings("ATBD"))
        ' The first channel's node maps to RX(1), so channels count from 1 on the radio.
        Assert.Equal(452.125, Harness.Radio.RX(1))
        Assert.Equal("0012 00FF", String.Join(" ", Harness.Radio.Repeater(2).Split(" "c).Take(2)))
        Harness.Disconnect()
    End Sub

    <Fact>
    Public Sub GxStoreSendsGpsModeAndTriggerMasks()
        Harness.WithRadio("RV-M7-GX", "D45", Sub()
            Assert.True(Harness.Discover())
            Assert.Equal("RV-M7-GX", OnUi(Function() M().ModelNumBox.Text))
            ReadAll()
            OnUi(Sub()
                     M().GPSmode.SelectedIndex = 5
                     M().In0List.SetItemChecked(1, True)
                     M().Trig1CLB.SetItemChecked(2, True)
                     M().Trig2CLB.SetItemChecked(3, True)
                 End Sub)
            ' Changing the GPS mode and the trigger lists must tick both Update10 and Update8.
            Assert.True(OnUi(Function() M().Update10.Checked And M().Update8.Checked))
            Store()
            ' GPS mode index 5 is sent as "11", and the three ticked list items give TRIGBITS 7,
            ' TRIGPOL 2 and TRIGEX 4.
            Assert.Equal("11", Harness.Radio.Settings("GPS"))
            Assert.Equal("7", Harness.Radio.Settings("TRIGBITS"))
            Assert.Equal("2", Harness.Radio.Settings("TRIGPOL"))
            Assert.Equal("4", Harness.Radio.Settings("TRIGEX"))
            Harness.Radio.Settings("TRIGBITS") = "5"
            Harness.Radio.Settings("TRIGPOL") = "4"
            Harness.Radio.Settings("TRIGEX") = "0"
            ReadAll()
            Assert.Equal("GPS and Data", OnUi(Function() M().GPSmode.Text))
            ' Bit 0 active high, bit 1 unused, bit 2 active low.
            Assert.Equal({1, 0, 2}, OnUi(Function() {M().In0List, M().Trig1CLB, M().Trig2CLB}.Select(Function(l) l.CheckedIndices(0)).ToArray))
        End Sub)
    End Sub

    <Fact>
    Public Sub ShortKeyPhraseIsRefusedAndTheOtherGroupsAreStored()
        Harness.WithRadio("RV-M7-GX", "D45", Sub()
            Assert.True(Harness.Discover())
            Dim start As Integer = Harness.RadioLog.ToString.Length
            OnUi(Sub()
                     M().KeyPhrase.Text = "ab"
                     M().Update7.Checked = True
                     M().Update8.Checked = True
                     M().Update9.Checked = True
                 End Sub)
            Assert.True(WaitFor(Function() M().WriteButton.Enabled))
            ' The click is queued with BeginInvoke because it opens a message box that must be
            ' answered from the test thread.
            OnUi(Sub() M().BeginInvoke(New Action(Sub() M().WriteButton.PerformClick())))
            ' The message is read before it is answered, as a user does.
            Threading.Thread.Sleep(1000)
            Assert.Contains("Invalid Keyphrase. It must be 3-16 characters.", Harness.Answer("OK"))
            ' The write still ends in success; the log shows no KEYPHRASE while the TRIGBITS and
            ' ATXR groups were sent.
            Assert.True(WaitFor(Function() M().StatusTextTop.Text = "Radio write was successful."))
            Dim sent As String = Harness.RadioLog.ToString.Substring(start)
            Assert.DoesNotContain("KEYPHRASE", sent)
            Assert.Contains("> TRIGBITS", sent)
            Assert.Contains("> ATXR", sent)
        End Sub)
    End Sub

    <Fact>
    Public Sub ALocatorsPortIsAskedForOnce()
        Harness.WithRadio("RV-M7-PL", "D45", Sub()
            Assert.True(Harness.Discover())
            Dim start As Integer = Harness.RadioLog.ToString.Length
            ReadAll()
            ' The new log lines are split on CR and LF, and exactly one of them may be "> ATBD".
            Assert.Single(Harness.RadioLog.ToString.Substring(start).Split({vbCr, vbLf}, StringSplitOptions.None).Where(Function(l) l = "> ATBD"))
        End Sub)
    End Sub

    <Fact>
    Public Sub TriggerMasksAreWrittenInHex()
        ' IntToHex gives uppercase digits without leading zeros: 200 is C8, 384 is 180 and 261 is
        ' 105.
        Assert.Equal("C8", Subs.IntToHex(200))
        Assert.Equal("180", Subs.IntToHex(384))
        Assert.Equal("105", Subs.IntToHex(261))
    End Sub

    <Fact>
    Public Sub FirmwareBelowB16EndsTheStoreWithATSV()
        ' With the radio at version B12, the write must send ATSV and ComState must return to
        ' IDLE, with the new ID stored on the radio.
        Harness.WithRadio("RV-M7", "B12", Sub()
            Assert.True(Harness.Discover())
            OnUi(Sub()
                     M().MyIDBox.Text = "0B12"
                     M().Update2.Checked = True
                 End Sub)
            Assert.True(WaitFor(Function() M().WriteButton.Enabled))
            OnUi(Sub() M().WriteButton.PerformClick())
            Assert.True(WaitFor(Function() Harness.RadioLog.ToString.Contains("> ATSV")))
            Assert.True(WaitFor(Function() ComState = csSTATE.IDLE))
            Assert.Equal("0B12", Harness.Radio.Settings("ATMY"))
        End Sub)
    End Sub

    <Fact>
    Public Sub DefaultsRestoreTheModelsDefaults()
        Harness.Disconnect()
        OnUi(Sub() M().ModelNumBox.SelectedItem = "RV-M7")
        OnUi(Sub() M().MyIDBox.Text = "0FFF")
        Assert.Equal("0FFF", OnUi(Function() CurrentRadio.MyID.Value))
        ' The Defaults button must set MyID back to "1234" in both CurrentRadio and the box.
        OnUi(Sub() M().DefaultsButton.PerformClick())
        Assert.Equal("1234", OnUi(Function() CurrentRadio.MyID.Value))
        Assert.Equal("1234", OnUi(Function() M().MyIDBox.Text))
    End Sub

    <Fact>
    Public Sub VersionGatesCompareLetterThenNumber()
        Assert.True(Harness.Discover())
        ' The letter decides first, so C05 passes B10 although 05 is less than 10, and A99 fails
        ' although 99 is more than 10.
        Assert.True(OnUi(Function() Subs.VersionIsAtLeast("C05", "B10")))
        Assert.False(OnUi(Function() Subs.VersionIsAtLeast("B08", "B10")))
        Assert.True(OnUi(Function() Subs.VersionIsAtLeast("B16", "B16")))
        Assert.False(OnUi(Function() Subs.VersionIsAtLeast("A99", "B10")))
        ' The one-argument form compares against the connected radio's version, so B20 passes and
        ' D46 fails; after Disconnect, D46 passes.
        Assert.True(OnUi(Function() Subs.VersionIsAtLeast("B20")))
        Assert.False(OnUi(Function() Subs.VersionIsAtLeast("D46")))
        Harness.Disconnect()
        Assert.True(OnUi(Function() Subs.VersionIsAtLeast("D46")))
    End Sub

    <Fact>
    Public Sub FrequencyRepliesInHertzOrMegahertz()
        OnUi(Sub()
                 M().ModelNumBox.SelectedItem = "RV-M7"
                 ' A value with no decimal point is read as hertz, so 451025000 becomes 451.025
                 ' and 460000000 becomes 460.0, while 452.5 is kept as megahertz. Channel CH01
                 ' maps to Channels(0).
                 Lines(1) = "CH01 TX=451025000"
                 Lines(2) = "CH01 RX=452.5"
                 Lines(3) = "CH02 RX=460000000"
                 NewComms.TotalLines = 3
                 ParseFrequencies()
             End Sub)
        Assert.Equal(451.025, OnUi(Function() CurrentRadio.Channels(0).TXfreq))
        Assert.Equal(452.5, OnUi(Function() CurrentRadio.Channels(0).RXfreq))
        Assert.Equal(460.0, OnUi(Function() CurrentRadio.Channels(1).RXfreq))
    End Sub
End Class
