' Routes one command reply from the radio into the Manager form and the CurrentRadio model.
' ProcessACommand cleans up the command name and its parameter text, then reads the parameter once
' into shared values. X is the integer, Y is the leading digit, CommandVal is the flag and
' ParmCount is the length, and most branches use these as guards or as the value to store. Band
' and IF bandwidth commands are matched against names held by CurrentRadio, so a MODEL command
' must set CurrentRadio before other commands arrive. Commands with no branch of their own are
' offered to every command object the radio lists.
Imports System.Collections.Generic
Imports System.Threading
Imports System.Runtime.InteropServices

Partial Public Class Manager
    Inherits Form

    ''' <summary>
    ''' Returns False only when the command name is empty after trimming. Every other command
    ''' returns True, whether it matched a branch or not. The CommandIFBW name is uppercased before
    ''' comparison, while CommandBAND is compared unchanged.
    ''' </summary>
    Public Function ProcessACommand(ByVal TheModelNumber As Integer, ByVal Cmd As String, ByVal ParmS As String) As Boolean
        Dim X, Y As Integer
        Dim ValueCount As Integer
        Dim ThisFreq As Frequency = Nothing
        Dim CommandVal As Boolean
        Dim ParmCount As Integer
        Dim CmdList As List(Of Object) = Nothing


        ' Setting the result first means every branch that falls through to End Select returns
        ' True without its own assignment.
        ProcessACommand = True
        ' Trimming and uppercasing make "atvr " match the literal "ATVR" below.
        Cmd = UCase(Trim(Cmd))
        ' On a String, Count is the number of characters, so this rejects an empty name before
        ' CommandCount is incremented.
        If (Cmd.Count = 0) Then
            Return False
        End If
        ParmS = Trim(ParmS)

        ' Val reads only the leading number, so "1" and "1abc" give True, while "0", "", "10" and
        ' "1.5" give False.
        If Val(ParmS) = 1 Then
            CommandVal = True
        Else
            CommandVal = False
        End If
        ParmCount = 0
        ' X is the whole value only when the parameter is fully numeric and fits an Integer (an ID
        ' such as 7E42 reads as a number too large), otherwise 0. ParmCount is the length of the
        ' text, not a count of values. Y is the digit in the first character, for example "3 1234"
        ' gives Y = 3 and X = 0.
        If Len(ParmS) > 0 Then
            If IsNumeric(ParmS) AndAlso Math.Abs(Val(ParmS)) <= Integer.MaxValue Then
                X = Val(ParmS)
            Else
                X = 0
            End If
            ParmCount = Len(ParmS)
            Y = Val(Mid(ParmS, 1, 1))
        Else
            X = 0
            Y = 0
            ParmCount = 0
        End If
        ' Counts every non-empty command, including ones that reach Case Else.
        CommandCount += 1
        ' Case expressions are evaluated top to bottom until one matches, so
        ' CurrentRadio.CommandBAND is read for every command except MODEL.
        Select Case Cmd
            Case "MODEL"
                Try
                    ' Exceptions from the model lookup or from building tabs are swallowed here.
                    ' If the lookup throws, CurrentRadio keeps its previous model.
                    CurrentRadio = GetRadioModel(ParmS)
                    If CurrentRadio Is Nothing Then
                    Else
                        BuildFeatureTabs(CurrentRadio)
                    End If

                Catch ex As Exception

                End Try
                ' This runs whether or not the Try succeeded. A found model therefore has its tabs
                ' built a second time, and after an exception the previous model's tabs are
                ' rebuilt.
                If CurrentRadio IsNot Nothing Then
                    BuildFeatureTabs(CurrentRadio)

                End If

            Case CurrentRadio.CommandBAND
                ' The parameter holds three words: band name, lower MHz and upper MHz. For "UHF
                ' 450.000 470" this shows "UHF" and stores "450" and "470", because the Single
                ' round trip drops the trailing zeros. The range text reads "Band: 450MHz -
                ' 470MHz". A non-numeric second or third word makes Convert.ToSingle throw out of
                ' this method.
                If ParmCount > 0 Then
                    BandBox.Enabled = True
                    BandBox.Visible = True
                    BandLabel.Enabled = True
                    BandLabel.Visible = True
                    BandBox.Text = GetWordInString(ParmS, 1)
                    CurrentRadio.LowerBandFreq.Value = Convert.ToSingle(GetWordInString(ParmS, 2)).ToString
                    CurrentRadio.UpperBandFreq.Value = Convert.ToSingle(GetWordInString(ParmS, 3)).ToString
                    FreqRangeText.Text = "Band: " & CurrentRadio.LowerBandFreq.Value & "MHz - " & CurrentRadio.UpperBandFreq.Value & "MHz"
                    FreqRangeText.ForeColor = Color.Black
                    BandFreqLabel.Enabled = True
                    BandFreqLabel.Visible = True
                    BandFreqLabel.Text = CurrentRadio.LowerBandFreq.Value & "-" & CurrentRadio.UpperBandFreq.Value
                Else
                    ' With no parameter, the band box and its label are disabled and the frequency
                    ' label is hidden.
                    BandBox.Enabled = False
                    BandLabel.Enabled = False
                    BandFreqLabel.Visible = False
                End If


            Case "PING"
                Dim DBM As Integer = 0
                Dim Chan As String = ""

                ' PING ignores the parameter. Both displayed values are filled by reference by
                ' ParseRPRresponse.
                ParseRPRresponse(DBM, Chan)
                PingResult.Visible = True
                PingResult.Text = "OK. From " & DBM.ToString & " (" & Chan & "dBm)"


            Case "ATSL" 'Get Serial Number
                If ParmCount > 0 Then
                    SerialBox.Text = ParmS
                    CurrentRadio.SerialNumber.Value = ParmS
                Else
                    SerialBox.Text = "??"
                    ' A missing serial is stored as -1 and shown as "??".
                    CurrentRadio.SerialNumber.Value = -1
                End If
            Case CurrentRadio.CommandIFBW.ToUpper 'IF BandWidth
                If ParmCount > 0 Then
                    ' GetFrequency fills ThisFreq by reference. If it stays Nothing, nothing
                    ' changes.
                    CurrentRadio.GetFrequency(ThisFreq)
                    If ThisFreq IsNot Nothing Then
                        ' The parameter was not uppercased, so only an exact "W" or "N" changes
                        ' the bandwidth, and any other text is ignored.
                        If ParmS = "W" Then
                            ThisFreq.Bandwidth = Frequency.BANDWIDTHTYPES.WIDE
                        End If
                        If ParmS = "N" Then
                            ThisFreq.Bandwidth = Frequency.BANDWIDTHTYPES.NARROW
                        End If
                    End If
                End If
            Case "ATFR" 'RX frequency of the selected channel, kept in Hz for the band scope
                ' A decimal point marks the value as MHz, scaled to Hz, so "451.025" becomes
                ' 451025000. Text without a point is taken as Hz already.
                If InStr(ParmS, ".") > 0 Then LastRXfreq = StringToDouble(ParmS) * 1000000 Else LastRXfreq = StringToDouble(ParmS)
            Case "ATSM" 'Sleep Modes
                ' Runs even with no parameter. Then, or for non-numeric text, X is 0 and "0" is
                ' passed.
                CurrentRadio.SleepModes.ChangeValue(X.ToString)
            Case "ATVR" 'Firmware Version
                If ParmCount > 0 Then
                    VersionBox.Text = ParmS
                    CurrentRadio.FirmwareVersion.Value = ParmS.Trim
                Else
                    VersionBox.Text = "" 'different radios have different amounts of param data for model command
                    CurrentRadio.FirmwareVersion.Value = ""
                End If
            Case "ATHP" 'Channel
                If ParmCount > 0 Then
                    ' Unlike ATND and ATGP, X is not range-checked here, so it must lie within the
                    ' ChannelNumber control's limits.
                    ChannelNumber.Value = X
                    CurrentRadio.Channel.Value = X
                End If
            Case "ATBD" 'Printer Baud Rate
                If ParmCount > 0 Then
                    ' X is used directly as the list index, and an empty reply selects the first
                    ' baud rate.
                    Serial1BaudList.SelectedIndex = X
                Else
                    Serial1BaudList.SelectedIndex = 0
                End If
            Case "ATR2" 'Baud Rate (BPS)
                ' The index is not applied to the combo directly. The radio's OTAbaud setting
                ' takes X, and the combo is then positioned by matching that setting's description
                ' text.
                If X <= OTABaudList.Items.Count And ParmCount > 0 Then
                    If CurrentRadio.OTAbaud IsNot Nothing Then
                        CurrentRadio.OTAbaud.ChangeValue(X)
                        PositionCombo(OTABaudList, CurrentRadio.OTAbaud.Descr)
                    End If
                End If
            Case "ATBC" 'BCL
                If ParmCount > 0 Then
                    ' Only a value of exactly 1 checks the box. Any other non-empty value clears
                    ' it.
                    BCLcheck.Checked = CommandVal
                End If
            Case "ATCH" 'HW Flow Control
                If ParmCount > 0 Then
                    HW_Flow_Control.Checked = CommandVal
                End If
            Case "ATNS" 'Stop Bits
                If ParmCount > 0 Then
                    StopBitsUD.Value = X
                End If
            Case "ATND" 'Num Data Bits
                ' The Minimum and Maximum check keeps an out-of-range reply from reaching the
                ' NumericUpDown, which would otherwise reject it.
                If ParmCount > 0 And X >= NumDataBits.Minimum And X <= NumDataBits.Maximum Then
                    NumDataBits.Value = X
                End If
            Case "ATGP" 'Group Value
                If ParmCount > 0 And X >= GroupNum.Minimum And X <= GroupNum.Maximum Then
                    GroupNum.Value = X
                End If
            Case "ATNB" 'Comm Port Parity
                If ParmCount > 0 Then
                    ' Only the upper bound is checked against the parity list before X is used as
                    ' an index.
                    If X <= ComParity.Items.Count - 1 Then
                        ComParity.SelectedIndex = X
                    End If
                End If
            Case "ATF" 'Frequency List
                If ParmCount > 0 Then
                    ' ParseFrequencies does not receive ParmS. Here the parameter only gates the
                    ' call.
                    ParseFrequencies()
                End If
                ValueCount = CurrentRadio.Channels.Count
            Case "ATMY" 'My ID
                If ParmCount > 0 Then
                    MyIDBox.Text = ParmS
                    ' The ID is mirrored into both text boxes and the radio model.
                    UnitIdText.Text = MyIDBox.Text
                    CurrentRadio.MyID.Value = ParmS
                End If
            Case "SLOTNUM" 'slot number
                ' Accepts 1 to 9999. Non-numeric text gives X = 0, which this range rejects.
                If ParmCount > 0 And X > 0 And X <= 9999 Then
                    SlotNumber.Value = X
                End If
            Case "SLOTQTY" 'slot qty
                If ParmCount > 0 And X > 0 And X <= 99 Then
                    SlotQty.Value = X
                End If

            Case "ATDT" 'TO ID
                If ParmCount > 0 Then
                    ' ATDT updates only the text box. TOID below also stores the value on the
                    ' radio.
                    TOIDbox.Text = ParmS
                End If
            Case "ATMK" 'Address Mask
                If ParmCount > 0 Then
                    ' The box shows the MakeMask form, while the radio keeps the raw parameter.
                    AddrMask.Text = MakeMask(ParmS)
                    CurrentRadio.IDMask.Value = ParmS
                End If
            Case "TOID" 'TO ID
                If ParmCount > 0 Then
                    CurrentRadio.TOID.Value = ParmS
                    TOIDbox.Text = ParmS
                End If
            Case "ATX" 'Repeater Table
                ' A one-line reply is a single entry. Its first character is the entry number Y,
                ' and the rest, trimmed, is the entry, so "3 1234" calls ParseRepeaterEntry(3,
                ' "1234"). Empty or multi-line replies are parsed as a whole table by
                ' ParseRepeaterTable.
                If ParmCount > 0 And NewComms.TotalLines < 2 Then
                    ParmS = Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Right(ParmS, Len(ParmS) - 1)) ' remove first character from rest of string.
                    ParseRepeaterEntry(Y, ParmS)

                Else
                    ParseRepeaterTable()
                End If
                ' After either path, basic view switches to expert when the repeater data calls
                ' for it. Nothing here switches back.
                If ProgramOperation = viewMODES.BASIC And IsExpertRepeater() Then ProgramOperation = viewMODES.EXPERT
            Case "ATX1" 'Gateway Table
                If ParmCount > 0 Then
                    ' ATX1 and ATX2 fix the entry number at 1 and 2 and pass the whole parameter.
                    ParseRepeaterEntry(1, ParmS)
                End If
            Case "ATX2" 'Gateway Table
                If ParmCount > 0 Then
                    ParseRepeaterEntry(2, ParmS)
                End If

            Case "ATIO" 'IO Mode
                If X <= (IOModeCombo.Items.Count - 1) And ParmCount > 0 Then
                    IOModeCombo.SelectedIndex = X
                End If
            Case "ATXR"
                If ParmCount > 0 Then
                    ' The enabled flag is written only when the radio has a Repeater object.
                    If CurrentRadio.Repeater IsNot Nothing Then
                        CurrentRadio.RepeterEnabled.Value = CommandVal
                    End If
                End If
            Case "ATL" 'Front panel LEDs
                ' Like ATSM, this runs without a parameter and then passes "0".
                CurrentRadio.LEDmodes.ChangeValue(X.ToString)
            Case "ATPO" 'Power Output
                ' The value is stored on both the control and the radio only when it is within the
                ' control's range.
                If ParmCount > 0 And X >= PowerOutputSetting.Minimum And X <= PowerOutputSetting.Maximum Then
                    PowerOutputSetting.Value = X
                    CurrentRadio.RFpowerSetting.Value = X
                End If
            Case "ATR3" 'Ser Timeout
                If ParmCount > 0 Then
                    SerTimeout.Value = X
                End If
            Case "ATRV" 'RemoteAccess
                If ParmCount > 0 Then
                    If CurrentRadio.RemoteAccess IsNot Nothing Then
                        CurrentRadio.RemoteAccess.Value = X.ToString
                    End If
                End If
            Case "NMEAOUT"
                If ParmCount > 0 Then
                    ' CommandVal is passed, so only a value of 1 turns NMEA output on.
                    CurrentRadio.GPSfeatures.NMEAout.SetBinaryOneValue(CommandVal)
                End If
            Case "ATTT" 'Packet Threshold
                If ParmCount > 0 Then
                    If CurrentRadio.MaxPacketSize IsNot Nothing Then
                        CurrentRadio.MaxPacketSize.Value = X
                    End If
                End If
            Case "STAT3"
                If ParmCount > 0 Then
                    CompileDate.Text = ParmS
                End If
            Case "GPS"
                ' Runs even with an empty parameter, where X is 0. The combo is then positioned by
                ' the mode's description text.
                CurrentRadio.GPSfeatures.GPSmodes.ChangeValue(X)

                PositionCombo(GPSmode, CurrentRadio.GPSfeatures.GPSmodes.Descr)


            Case "MANDOWN"
                If ParmCount > 0 Then
                    ' An empty parameter resets the timer to 0.
                    ManDownTimer.Value = X
                Else
                    ManDownTimer.Value = 0
                End If
            Case "SLOTTIME"
                If ParmCount > 0 And X >= SlotTimeBox.Minimum And X <= SlotTimeBox.Maximum Then
                    SlotTimeBox.Value = X
                End If
            Case "NMEARATE"
                If ParmCount > 0 And X >= NMEArateUD.Minimum And X <= NMEArateUD.Maximum Then
                    NMEArateUD.Value = X
                End If
            Case "DATAMUTE"
                If ParmCount > 0 Then
                    DataMuteCheck.Checked = CommandVal
                End If
            Case "TDMATIME"
                If ParmCount > 0 Then
                    FrameTime.Value = X
                End If
            Case "TXRATE"
                If ParmCount > 0 Then
                    Subs.PositionUpDown(TXrateUD, X)
                End If
            Case "ATSV" 'save command
                If ParmCount > 0 Then
                    ' Any non-empty reply clears ConnectedInCommandMode, and an empty one leaves
                    ' it unchanged.
                    ConnectedInCommandMode = False
                End If
            Case "PREFIX"
                If ParmCount > 0 Then
                    WPLPrefix.Text = ParmS
                End If
            Case "IDLERATE"
                If ParmCount > 0 Then
                    Subs.StoreNumericValue(IdleRate, X)
                End If
            Case "TRIGDX"
                If ParmCount > 0 Then
                    Subs.StoreNumericValue(TrigDXbox, X)
                End If
            Case "TRIGSPEED"
                If ParmCount > 0 Then
                    Subs.StoreNumericValue(TrigSpeedUD, X)
                End If
            Case "PROX"
                If ParmCount > 0 Then
                    Subs.StoreNumericValue(ProxTrigger, X)
                End If
            Case "TRIGBITS"
                ' X is recomputed from hex, replacing the decimal reading. Each TrigBits entry
                ' follows its bit. For "5" (bits 0 and 2), entries 0 and 2 become ACTIVEHIGH and
                ' all others NOTUSED. Because this resets every entry, it must come before TRIGEX
                ' and TRIGPOL.
                X = HexAsciiToInt(ParmS) ' written in hex by StoreTrigSettings
                If ParmCount > 0 And CurrentRadio.GPSfeatures IsNot Nothing Then
                    For Ndx As Integer = 0 To CurrentRadio.GPSfeatures.TrigBits.Count - 1
                        If ((2 ^ Ndx) And X) = 0 Then
                            CurrentRadio.GPSfeatures.TrigBits.Item(Ndx).value = BITFUNCTION.NOTUSED
                        Else
                            CurrentRadio.GPSfeatures.TrigBits.Item(Ndx).value = BITFUNCTION.ACTIVEHIGH
                        End If
                    Next
                    ShowTrigBitInfo(CurrentRadio)
                End If

            Case "TRIGEX"
                ' Only entries whose bit is set change, so "3" marks entries 0 and 1 as EXCEPTION
                ' and leaves the rest as TRIGBITS set them.
                X = HexAsciiToInt(ParmS) ' written in hex by StoreTrigSettings
                If ParmCount > 0 Then
                    For Ndx As Integer = 0 To CurrentRadio.GPSfeatures.TrigBits.Count - 1
                        If ((2 ^ Ndx) And X) > 0 Then
                            CurrentRadio.GPSfeatures.TrigBits.Item(Ndx).value = BITFUNCTION.EXCEPTION
                        End If
                    Next
                    ShowTrigBitInfo(CurrentRadio)
                End If


            Case "KEYPHRASE"
                ' At least two characters are required. A one-character reply clears the box just
                ' like an empty one, and Update7 is checked only for a kept phrase.
                If ParmCount > 1 Then
                    KeyPhrase.Text = ParmS
                    Update7.Checked = True
                Else
                    KeyPhrase.Text = ""

                End If
            Case "TRIGPOL"
                ' Set bits become ACTIVELOW. If TRIGEX set the same bit, whichever command is
                ' processed last wins.
                X = HexAsciiToInt(ParmS) ' written in hex by StoreTrigSettings
                If ParmCount > 0 Then
                    For Ndx As Integer = 0 To CurrentRadio.GPSfeatures.TrigBits.Count - 1

                        If ((2 ^ Ndx) And X) > 0 Then
                            CurrentRadio.GPSfeatures.TrigBits.Item(Ndx).value = BITFUNCTION.ACTIVELOW
                        End If
                    Next
                    ShowTrigBitInfo(CurrentRadio)
                End If
            Case "ATR9" 'Bal
                If ParmCount > 0 Then
                    Balance.Value = X
                End If
                ' The control is enabled even without a value, so receiving the command alone
                ' enables it. The same pattern follows for ATRL, ATRH, AT$P, ATR0, ATRA and ATR8.
                Balance.Enabled = True
            Case "ATRL"
                If ParmCount > 0 Then
                    LowBalance.Value = X
                End If
                LowBalance.Enabled = True
            Case "ATRH"
                If ParmCount > 0 Then
                    HighBalance.Value = X
                End If
                HighBalance.Enabled = True
            Case "AT$P"
                If ParmCount > 0 Then
                    PowerCalibration.Value = X
                End If
                PowerCalibration.Enabled = True
            Case "ATR0"
                If ParmCount > 0 Then
                    modulation.Value = X
                End If
                modulation.Enabled = True
            Case "ATRT" 'Radio type
                ' Copied without a length check, so an empty reply blanks the box.
                RadioTypeBox.Text = ParmS
            Case "ATRA"
                If ParmCount > 0 Then
                    CarrierDetectThreshold.Value = X
                End If
                CarrierDetectThreshold.Enabled = True
            Case "ATR8"
                If ParmCount > 0 Then
                    FreqOffset.Value = X
                End If
                FreqOffset.Enabled = True
            Case "ATRQ"
                If ParmCount > 0 Then
                    RSSIval.Text = ParmS
                    ' The Tag is set to True only when a reading arrived with the text.
                    RSSIval.Tag = True
                    RSSIval.Enabled = True
                End If

            ' Matching "+++" with an empty branch keeps it out of Case Else.
            Case "+++"
            Case "CALVALUE"
                DefaultValues.AddDefaultValueRow(ParmS)
            Case Else ' Cmd not handled above: pass the Cmd and Value to each of the radio's command objects
                ' GetListOfCommands fills CmdList by reference. A Nothing list skips the loop, and
                ' the function still returns True.
                CurrentRadio.GetListOfCommands(CmdList)
                If CmdList IsNot Nothing Then
                    For Each Cmds As Object In CmdList
                        CurrentRadio.SaveObjectValue(Cmd, Cmds, ParmS)
                    Next
                End If
        End Select

    End Function

End Class
