' Part of the Manager form that turns on-screen edits into queued radio commands and switches the
' link on or off. Each settings group has an UpdateN tick box. Editing a control in a group ticks
' its box, and the Write button clears each ticked box and calls that group's Store routine, which
' hands features or command/value pairs to PutInCommandQueue. Reading and model changes reload
' CurrentRadio and clear the ticks, so the shared state is CurrentRadio, CurrentOperation,
' ErrorLog, Successful and the tick boxes. Key handlers keep the ID and address boxes to hex
' characters.
Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows each trigger bit's function by checking one item in that bit's list box: index 0 for
    ''' NOTUSED, 1 for ACTIVEHIGH, 2 for ACTIVELOW and 3 for EXCEPTION. GetTrigCheckBoxes reads the
    ''' same mapping back. Bits with no matching list box are skipped. The code only checks items
    ''' and leaves other items as they are. Exceptions end the loop without a message.
    ''' </summary>
    Public Sub ShowTrigBitInfo(ByRef rad As TornetoModel)

        Try
            For bit As Integer = 0 To rad.GPSfeatures.TrigBits.Count - 1
                If bit < TrigCLBs.Count Then
                    Select Case rad.GPSfeatures.GetTrigbit(bit)
                        Case BITFUNCTION.NOTUSED
                            TrigCLBs(bit).SetItemChecked(0, True)
                        Case BITFUNCTION.ACTIVEHIGH
                            TrigCLBs(bit).SetItemChecked(1, True)
                        Case BITFUNCTION.ACTIVELOW
                            TrigCLBs(bit).SetItemChecked(2, True)
                        Case BITFUNCTION.EXCEPTION
                            TrigCLBs(bit).SetItemChecked(3, True)
                    End Select
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With a live connection this queues EXIT and sets the operation to TXRX. Without one it sets
    ''' ComState by link type. For a TCP server the button text decides the action: STOP_SERVER
    ''' closes the pipe and goes idle, and any other text opens a connection.
    ''' </summary>
    Private Sub OnLineButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnLineButton.Click
        TerminalWindow.Clear()
        ' The queue is flushed before anything else, so EXIT is not sent after leftover commands.
        FlushQueue()
        If MyCommPipe.Connected Then
            PutInCommandQueue("EXIT", "")
            ConnectedInCommandMode = False
            CurrentOperation = OPERATIONS.TXRX
        Else
            Try
                Select Case MyCommPipe.MyCommMethod
                    Case CommunicationPipe.CommunicationMethod.COMport
                        ComState = csSTATE.OPEN_CONNECTION
                    Case CommunicationPipe.CommunicationMethod.TCPclient
                        ComState = csSTATE.OPEN_CONNECTION
                    Case CommunicationPipe.CommunicationMethod.TCPserver
                        If OnLineButton.Text = STOP_SERVER Then
                            ComState = csSTATE.IDLE
                            MyCommPipe.Close()
                        Else
                            ComState = csSTATE.OPEN_CONNECTION
                        End If
                End Select
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

    ''' <summary>
    ''' Queues one batch of commands for every ticked group, in a fixed order: frequencies, radio,
    ''' serial, advanced, GPS mode, GPS, TDMA, keyphrase, triggers, repeater and man-down. Each tick
    ''' is cleared as its group is queued, so a second click does not resend it. Groups 1, 2, 3 and
    ''' 9 need only the tick, and the others also need their box to be Enabled.
    ''' </summary>
    Private Sub WriteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteButton.Click
        Dim AnyChanges As Boolean = False
        ErrorLog = ""
        ' This flag is set when group 2, 3 or 4 is written to firmware older than B16. ATSV is
        ' then queued once, after every other command.
        Dim atsv1 As Boolean = False
        TerminalWindow.Clear()
        ' Successful, ErrorLog and CurrentOperation are reset before any Store routine runs,
        ' because the queued writes report into them.
        Successful = True
        CurrentOperation = OPERATIONS.WRITE

        If Update1.Checked Then
            CurrentOperation = OPERATIONS.WRITE
            ReadFreqTree()
            StoreFrequencies(False)
            Update1.Checked = False
            AnyChanges = True
        End If
        If Update2.Checked Then
            Update2.Checked = False
            StoreRadioSettings()
            CurrentOperation = OPERATIONS.WRITE
            AnyChanges = True

            If (Not VersionIsAtLeast("B16")) Then atsv1 = True
        End If
        If Update3.Checked Then
            Update3.Checked = False
            ReadFreqTree()
            StoreSerialSettings()
            CurrentOperation = OPERATIONS.WRITE
            AnyChanges = True
            If Not VersionIsAtLeast("B16") Then atsv1 = True
        End If
        If Update4.Checked And Update4.Enabled Then
            Update4.Checked = False
            StoreAdvancedSettings()
            CurrentOperation = OPERATIONS.WRITE
            AnyChanges = True
            If Not VersionIsAtLeast("B16") Then atsv1 = True

        End If
        If Update10.Checked And Update10.Enabled Then
            Update10.Checked = False
            StoreGPSmodeSetting()
            CurrentOperation = OPERATIONS.WRITE
            AnyChanges = True
        End If
        If Update5.Checked And Update5.Enabled Then
            Update5.Checked = False
            StoreGPSsettings()
            CurrentOperation = OPERATIONS.WRITE
            AnyChanges = True

        End If
        If Update6.Checked And Update6.Enabled Then
            Update6.Checked = False
            StoreTDMAsettings()
            CurrentOperation = OPERATIONS.WRITE
            AnyChanges = True
        End If
        If Update7.Checked And Update7.Enabled Then
            Update7.Checked = False
            StoreKeyphrase()
            CurrentOperation = OPERATIONS.WRITE
            AnyChanges = True
        End If
        If Update8.Checked And Update8.Enabled Then
            Update8.Checked = False
            StoreTrigSettings(CurrentRadio)
            CurrentOperation = OPERATIONS.WRITE
            AnyChanges = True
        End If
        If Update9.Checked Then
            Update9.Checked = False
            StoreRepeaterSettings()
            CurrentOperation = OPERATIONS.WRITE
            AnyChanges = True
        End If
        If UpdatePL1.Checked And UpdatePL1.Enabled Then
            StoreManDown()
            UpdatePL1.Checked = False
            CurrentOperation = OPERATIONS.WRITE
            AnyChanges = True
        End If

        ' If nothing was ticked, the operation returns to IDLE so no write is left pending.
        If Not AnyChanges Then
            MsgBox("Nothing was selected for update. Click the UPDATE box or edit a parameter.")
            CurrentOperation = OPERATIONS.IDLE
        Else
            If atsv1 Then PutInCommandQueue("ATSV", "")
        End If
    End Sub

    Private Sub MyIDBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyIDBox.KeyDown, ListenAddr.KeyDown
        Try

            ' Letter key codes equal the uppercase ASCII codes and the top-row digit codes equal
            ' '0'-'9', so this checks the key as a hex digit. Backspace and Delete erase and pass.
            Dim c As Char = Convert.ToChar(e.KeyCode)

            ' Backspace and Delete also reach the tick below, so erasing counts as an edit. This
            ' handler serves both MyIDBox and ListenAddr.
            If Not "abcdefABCDEF0123456789".Contains(c) And e.KeyCode <> Keys.Back And e.KeyCode <> Keys.Delete Then
                e.SuppressKeyPress = True
                Exit Sub
            End If

            e.SuppressKeyPress = False
            Update2.Checked = True
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Shared by four boxes so typed hex letters appear in upper case. AddrMask also has its own
    ''' KeyPress filter below, so two handlers run for that box.
    ''' </summary>
    Private Sub MyIDBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyIDBox.KeyPress, TOIDbox.KeyPress, AddrMask.KeyPress, ListenAddr.KeyPress
        Try
            e.KeyChar = Char.ToUpper(e.KeyChar)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Leaving the box ticks group 2 even when the text did not change.
    ''' </summary>
    Private Sub MyIDBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyIDBox.Leave

        Update2.Checked = True
    End Sub
    Private Sub MyIDBox_MaskInputRejected(ByVal sender As Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles MyIDBox.MaskInputRejected
    End Sub

    ''' <summary>
    ''' Clears the terminals, then reads every setting for the selected model index. The ticks are
    ''' cleared after the read call, so values it loads are not marked for writing.
    ''' </summary>
    Private Sub ReadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadButton.Click
        Successful = True
        ErrorLog = ""
        TerminalWindow.Clear()
        MyTerminal.Clear()

        ReadAllSettings(ModelNumBox.SelectedIndex)
        ClearUpdateChecks()

        CurrentOperation = OPERATIONS.READ
    End Sub

    ''' <summary>
    ''' Channel numbers start at 1 and tree nodes start at 0, so channel 3 expands node 2. A value
    ''' above the node count skips the expand, but the value is still stored and group 1 is still
    ''' ticked.
    ''' </summary>
    Private Sub ChannelNumber_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChannelNumber.ValueChanged
        If ChannelNumber.Value <= FreqTree.Nodes.Count Then
            FreqTree.CollapseAll()
            Dim tmp As Integer = ChannelNumber.Value - 1
            FreqTree.Nodes(tmp).Expand()
        End If
        CurrentRadio.Channel.Value = ChannelNumber.Value
        Update1.Checked = True
    End Sub

    ''' <summary>
    ''' Selects the model whose model number equals radmod. Setting SelectedIndex raises
    ''' ModelNumBox_SelectedIndexChanged when the index changes. Returns False if no model matches
    ''' or the lookup throws. radmod is never modified.
    ''' </summary>
    Function ChangeRadioModel(ByRef radmod As String) As Boolean
        Try
            Dim i As Integer = FindRadioByDescription(radmod)
            If i >= 0 Then
                ModelNumBox.SelectedIndex = i
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' A matched model resets the firmware version to "-", reloads the default grid, replaces
    ''' CurrentRadio and rebuilds the feature tabs. On any exception the code falls back to the
    ''' first radio and index 0, which raises this event again if the index changes.
    ''' </summary>
    Private Sub ModelNumBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModelNumBox.SelectedIndexChanged
        Try
            Dim buttonIndex As Integer = FindRadioByDescription(CType(ModelNumBox.SelectedItem, String))
            If buttonIndex >= 0 Then
                FirmwareVersion = "-"
                DefaultValues.InitDefaultGrid()
                CurrentRadio = MyRadios(buttonIndex)
                BuildFeatureTabs(CurrentRadio)
            End If
        Catch ex As Exception
            CurrentRadio = MyRadios(0)
            ModelNumBox.SelectedIndex = 0
        End Try
    End Sub
    ''' <summary>
    ''' Despite the name, this compares ModelNumber.Value, not a description. It returns the 0-based
    ''' index of the first match in MyRadios, or -1 if none matches or the walk throws.
    ''' </summary>
    Public Function FindRadioByDescription(ByVal r As String) As Integer
        Dim index As Integer = 0
        Try
            For Each itm In MyRadios
                If itm.ModelNumber.Value = r Then Return index
                index += 1
            Next
        Catch ex As Exception

        End Try
        Return -1
    End Function

    Private Sub OTABaudList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub

    ''' <summary>
    ''' Clears all eleven tick boxes (Update1 to Update10 and UpdatePL1), so the next Write sends
    ''' nothing until a control is edited again.
    ''' </summary>
    Sub ClearUpdateChecks()

        Update1.Checked = False
        Update2.Checked = False
        Update3.Checked = False
        Update4.Checked = False
        Update5.Checked = False
        Update6.Checked = False
        Update7.Checked = False
        Update8.Checked = False
        Update9.Checked = False
        Update10.Checked = False
        UpdatePL1.Checked = False
    End Sub
    Private Sub TOIDbox_MaskInputRejected(ByVal sender As Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles TOIDbox.MaskInputRejected

    End Sub

    Private Sub AddrMask_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AddrMask.KeyDown

    End Sub

    ''' <summary>
    ''' Allows hex digits, '*' and Backspace after upper-casing, so 'a' passes as 'A'. InStr returns
    ''' 0 when the character is absent, so any nonzero position counts as a match. Rejected keys are
    ''' marked Handled and never reach the box.
    ''' </summary>
    Private Sub AddrMask_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AddrMask.KeyPress
        Dim ch As Char = e.KeyChar
        ch = UCase(ch)

        If InStr("1234567890ABCDEF*", ch) Or ch = ControlChars.Back Then

            Update2.Checked = True
        Else
            e.Handled = True

        End If
    End Sub
    Private Sub AddrMask_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AddrMask.KeyUp

    End Sub
    Private Sub AddrMask_MaskInputRejected(ByVal sender As Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles AddrMask.MaskInputRejected

    End Sub

    ''' <summary>
    ''' Any change to the busy-channel lock box marks the radio settings group for writing.
    ''' </summary>
    Private Sub BCLcheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BCLcheck.CheckedChanged
        Update2.Checked = True
    End Sub

    ''' <summary>
    ''' The serial-port controls below all tick group 3, which StoreSerialSettings writes from COM
    ''' port 0.
    ''' </summary>
    Private Sub Serial1BaudList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Serial1BaudList.SelectedIndexChanged
        Update3.Checked = True
    End Sub

    Private Sub StopBitsBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Update3.Checked = True
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Update3.Checked = True
    End Sub

    Private Sub ComParity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComParity.SelectedIndexChanged
        Update3.Checked = True
    End Sub

    Private Sub HW_Flow_Control_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HW_Flow_Control.CheckedChanged
        Update3.Checked = True
    End Sub

    Private Sub IOModeCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Update3.Checked = True
    End Sub
    Private Sub SerTimeout_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SerTimeout.ValueChanged
        Update3.Checked = True
    End Sub
    ''' <summary>
    ''' Ticks group 1. When the edited node is a child, both of its parent's first two children are
    ''' checked. StoreFrequencies sends a channel only when child 0 is checked, so this marks the
    ''' channel for sending. Editing a top-level node only ticks the group.
    ''' </summary>
    Private Sub FreqTree_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles FreqTree.AfterLabelEdit
        Try
            Update1.Checked = True
            Dim x As Integer = e.Node.Index
            If e.Node.Parent IsNot Nothing Then
                Dim y As Integer = e.Node.Parent.Index
                FreqTree.Nodes(y).Nodes(0).Checked = True
                FreqTree.Nodes(y).Nodes(1).Checked = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Queues the six radio-settings features in a fixed order, each as its own command.
    ''' </summary>
    Sub StoreRadioSettings()
        PutInCommandQueue(CurrentRadio.MyID)

        PutInCommandQueue(CurrentRadio.TOID)
        PutInCommandQueue(CurrentRadio.IDMask)
        PutInCommandQueue(CurrentRadio.ListenID)
        PutInCommandQueue(CurrentRadio.BusyChanLock)
        PutInCommandQueue(CurrentRadio.GroupNumber)

    End Sub
    ''' <summary>
    ''' Writes only the first COM port, and does nothing when the radio has no ports.
    ''' </summary>
    Sub StoreSerialSettings()

        If CurrentRadio.ComPorts Is Nothing Then Return
        If CurrentRadio.ComPorts.Count = 0 Then Return

        PutInCommandQueue(CurrentRadio.ComPorts(0).BaudRate)
        PutInCommandQueue(CurrentRadio.ComPorts(0).StopBits)
        PutInCommandQueue(CurrentRadio.ComPorts(0).NumDataBits)
        PutInCommandQueue(CurrentRadio.ComPorts(0).HardwareFlowControl)
        PutInCommandQueue(CurrentRadio.ComPorts(0).Timeout)
        PutInCommandQueue(CurrentRadio.ComPorts(0).Parity)
        PutInCommandQueue(CurrentRadio.ComPorts(0).Echo)
    End Sub

    ''' <summary>
    ''' Two paths, chosen by whether Crypto has a non-blank command. With a blank command, a Crypto
    ''' value other than FeatureList(0) sends the keyphrase, and otherwise KEYPHRASE "0" is sent.
    ''' With a command, the Crypto feature is always queued, and the keyphrase follows only when the
    ''' value is not FeatureList(0) and the text is not blank. The length test counts the untrimmed
    ''' text, but the trimmed text is queued, so surrounding spaces count toward MinValue.
    ''' </summary>
    Sub StoreKeyphrase()
        Dim bTrim, bLen As Boolean
        Dim str As String()
        Try
            If CurrentRadio.Crypto Is Nothing Then Return
            bTrim = (CurrentRadio.Crypto.Command.Trim.Length = 0)
            If bTrim Then
                bTrim = CurrentRadio.Crypto.Value <> CurrentRadio.Crypto.FeatureList(0).Value
                If bTrim Then
                    bLen = ((KeyPhrase.Text.Length >= CurrentRadio.Crypto.MinValue) And (KeyPhrase.Text.Length <= CurrentRadio.Crypto.MaxValue))
                    If bLen Then
                        PutInCommandQueue("KEYPHRASE", Trim(KeyPhrase.Text))

                    Else
                        ReDim str(4)
                        str(0) = "Invalid Keyphrase. It must be "
                        str(1) = CurrentRadio.Crypto.MinValue.ToString
                        str(2) = "-"
                        str(3) = CurrentRadio.Crypto.MaxValue.ToString
                        str(4) = " characters."
                        ' A rejected keyphrase queues nothing more. Update7 is already cleared, so
                        ' it must be ticked again to retry. The message shows once the Store click
                        ' has queued the other ticked groups.
                        BeginInvoke(New Action(Sub() MsgBox(String.Concat(str))))
                    End If
                Else
                    PutInCommandQueue("KEYPHRASE", "0")
                End If
            Else
                PutInCommandQueue(CurrentRadio.Crypto)
                bLen = ((CurrentRadio.Crypto.Value <> CurrentRadio.Crypto.FeatureList(0).Value) And (KeyPhrase.Text.Trim.Length > 0))
                If bLen Then
                    bTrim = ((KeyPhrase.Text.Length >= CurrentRadio.Crypto.MinValue) And (KeyPhrase.Text.Length <= CurrentRadio.Crypto.MaxValue))
                    If bTrim Then
                        PutInCommandQueue("KEYPHRASE", Trim(KeyPhrase.Text))
                    Else
                        ReDim str(4)
                        str(0) = "Invalid Keyphrase. It must be "
                        str(1) = CurrentRadio.Crypto.MinValue.ToString
                        str(2) = "-"
                        str(3) = CurrentRadio.Crypto.MaxValue.ToString
                        str(4) = " characters."
                        ' The same rejection as the first path: no keyphrase is queued, but the
                        ' Crypto feature queued above still goes out.
                        BeginInvoke(New Action(Sub() MsgBox(String.Concat(str))))
                    End If
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sends the GPS mode feature with its own current value, and does nothing when the radio has
    ''' no GPS features.
    ''' </summary>
    Sub StoreGPSmodeSetting()
        Try
            If CurrentRadio.GPSfeatures Is Nothing Then Exit Sub
            PutInCommandQueue(CurrentRadio.GPSfeatures.GPSmodes, CurrentRadio.GPSfeatures.GPSmodes.Value)

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The waypoint prefix and NMEA rate come from form controls, while NMEA output and the mask
    ''' come from the model's stored values.
    ''' </summary>
    Sub StoreGPSsettings()

        If CurrentRadio.GPSfeatures Is Nothing Then Exit Sub

        PutInCommandQueue(CurrentRadio.GPSfeatures.WPTprefix, WPLPrefix.Text)
        PutInCommandQueue(CurrentRadio.GPSfeatures.NMEAout, Str(IsTrue(CurrentRadio.GPSfeatures.NMEAout.Value)))
        PutInCommandQueue(CurrentRadio.GPSfeatures.NMEArate, NMEArateUD.Value.ToString())
        PutInCommandQueue(CurrentRadio.GPSfeatures.NMEAmask, CurrentRadio.GPSfeatures.NMEAmask.Value.ToString())

    End Sub
    ''' <summary>
    ''' Runs only while the repeater box is enabled. The enable flag, single-hop and delay go first,
    ''' then one ATX line for each grid row.
    ''' </summary>
    Sub StoreRepeaterSettings()
        Dim b1 As String = ""
        Dim s1 As String = ""
        Dim s2 As String = ""
        Dim b2 As String = ""

        If RepeatEnable.Enabled Then
            PutInCommandQueue("ATXR", CurrentRadio.RepeterEnabled.CommandProp)
            ' In BASIC view, single-hop is forced off and the delay to 0 before they are queued,
            ' so values hidden from the user are still written in a known state.
            If ProgramOperation = viewMODES.BASIC Then
                CurrentRadio.SingleHop.Value = False
                If CurrentRadio.RepeaterDelay IsNot Nothing Then CurrentRadio.RepeaterDelay.Value = 0
            End If
            PutInCommandQueue(CurrentRadio.SingleHop)
            PutInCommandQueue(CurrentRadio.RepeaterDelay)
            For i As Integer = 1 To RepeaterGrid.RowCount

                ' Each cell is padded to four characters by adding "0000" and keeping the last
                ' four: "12" becomes "0012", and "ABCDE" becomes "BCDE".
                Dim ss As String = Strings.Right("0000" + Trim(RepeaterGrid.Item(0, i - 1).Value), 4)
                ConvertMask(ss, s1, b1)
                ss = Strings.Right("0000" + Trim(RepeaterGrid.Item(1, i - 1).Value), 4)
                ' The second column's outputs are passed in the order b2, s2, the reverse of the
                ' first column's s1, b1, and the ATX line then lists s1 b1 b2 s2.
                ConvertMask(ss, b2, s2)
                ' Str puts a leading space before a positive number, and Trim removes it. Row 1
                ' therefore sends "1 " followed by the four fields and a carriage return.
                PutInCommandQueue("ATX", Trim(Str(i)) + " " + s1 + " " + b1 + " " + b2 + " " + s2 + vbCr)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Queues the distance, speed and proximity triggers, then the three bit masks as hex.
    ''' GetTrigCheckBoxes must run before BuildTrigMasks so the masks reflect the current ticks.
    ''' GetTrigCheckBoxes updates CurrentRadio, which is the radio the Write button passes in.
    ''' </summary>
    Sub StoreTrigSettings(ByRef rad As TornetoModel)
        If rad.GPSfeatures Is Nothing Then Exit Sub

        Try
            PutInCommandQueue(rad.GPSfeatures.TrigDx)
            PutInCommandQueue(rad.GPSfeatures.TrigSpeed)
            PutInCommandQueue(rad.GPSfeatures.ProxTrigger)

            GetTrigCheckBoxes()
            rad.GPSfeatures.BuildTrigMasks()
            Dim myhex As String = IntToHex(rad.GPSfeatures.TrigMask)

            PutInCommandQueue("TRIGBITS", myhex)
            myhex = IntToHex(rad.GPSfeatures.TrigPol)
            PutInCommandQueue("TRIGPOL", myhex)
            myhex = IntToHex(rad.GPSfeatures.TrigEx)
            PutInCommandQueue("TRIGEX", myhex)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The reverse of ShowTrigBitInfo: each list box's checked item index becomes that bit's
    ''' function. If several items are checked, the last one in CheckedItems sets the value. If none
    ''' is checked, the bit keeps its previous value.
    ''' </summary>
    Sub GetTrigCheckBoxes()

        Try
            If CurrentRadio.GPSfeatures Is Nothing Then Exit Sub
            If CurrentRadio.GPSfeatures.TrigBits Is Nothing Then Exit Sub
            For i As Integer = 0 To CurrentRadio.GPSfeatures.TrigBits.Count - 1
                Dim index As Integer = 0
                If i < TrigCLBs.Count Then
                    Dim chk As CheckedListBox = TrigCLBs(i)
                    For Each item In chk.CheckedItems
                        index = chk.Items.IndexOf(item)
                        If index >= 0 Then

                            Select Case index
                                Case 0
                                    CurrentRadio.GPSfeatures.TrigBits(i).value = BITFUNCTION.NOTUSED
                                Case 1
                                    CurrentRadio.GPSfeatures.TrigBits(i).value = BITFUNCTION.ACTIVEHIGH
                                Case 2
                                    CurrentRadio.GPSfeatures.TrigBits(i).value = BITFUNCTION.ACTIVELOW
                                Case 3
                                    CurrentRadio.GPSfeatures.TrigBits(i).value = BITFUNCTION.EXCEPTION
                            End Select
                        End If
                    Next
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Needs both TDMA and GPS features. If either is missing, nothing is queued, not even
    ''' DATAMUTE.
    ''' </summary>
    Sub StoreTDMAsettings()

        Try
            If CurrentRadio.TDMAsettings Is Nothing Then Return
            If CurrentRadio.GPSfeatures Is Nothing Then Return
            PutInCommandQueue(CurrentRadio.GetFeature("DATAMUTE"))
            PutInCommandQueue(CurrentRadio.GPSfeatures.TXrate)
            PutInCommandQueue(CurrentRadio.GPSfeatures.IDLErate)
            PutInCommandQueue(CurrentRadio.TDMAsettings.EpochTime)
            PutInCommandQueue(CurrentRadio.TDMAsettings.SlotNumber)
            PutInCommandQueue(CurrentRadio.TDMAsettings.SlotQuantity)
            PutInCommandQueue(CurrentRadio.TDMAsettings.SlotTime)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Str adds a leading space to a non-negative number, so a timer value of 30 is queued as "
    ''' 30".
    ''' </summary>
    Sub StoreManDown()
        PutInCommandQueue("MANDOWN", Str(ManDownTimer.Value))
    End Sub

    ''' <summary>
    ''' Any exception ends the routine quietly, which skips every feature after the failing call.
    ''' </summary>
    Sub StoreAdvancedSettings()
        Try
            If CurrentRadio.ComPorts IsNot Nothing Then
                If CurrentRadio.ComPorts.Count > 0 Then PutInCommandQueue(CurrentRadio.ComPorts(0).IOmode)
            End If
            PutInCommandQueue(CurrentRadio.LEDmodes)
            PutInCommandQueue(CurrentRadio.RemoteAccess)
            PutInCommandQueue(CurrentRadio.RFpowerSetting)
            PutInCommandQueue(CurrentRadio.MaxPacketSize)
            PutInCommandQueue(CurrentRadio.OTAbaud)
            PutInCommandQueue(CurrentRadio.SleepModes)
            PutInCommandQueue(CurrentRadio.CDthreshold)
            PutInCommandQueue(CurrentRadio.ComPorts(0).CDOperation)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' With StoreAll False, only channels whose first child node is checked are sent. Each channel
    ''' queues a channel select, RX and TX frequencies, and an IF bandwidth of N or W when the
    ''' bandwidth is known and the radio's IF is programmable. Both child ticks are then cleared so
    ''' the channel is not sent again.
    ''' </summary>
    Sub StoreFrequencies(ByVal StoreAll As Boolean)

        If CurrentRadio Is Nothing Then Exit Sub
        If CurrentRadio.Channel Is Nothing Then Exit Sub

        For ch As Integer = 1 To FreqTree.Nodes.Count
            ' Tree nodes are 0-based and channels are 1-based, so channel 2 reads node 1.
            If (FreqTree.Nodes.Item(ch - 1).Nodes(0).Checked) Or StoreAll Then
                Dim fq As Frequency = Nothing
                If CurrentRadio.GetFrequency(ch, fq) Then

                    If fq IsNot Nothing Then
                        PutInCommandQueue(CurrentRadio.Channel.Command, fq.ChannelNumber.ToString())
                        PutInCommandQueue(Frequency.RXCommand, fq.RXfreq.ToString())
                        PutInCommandQueue(Frequency.TXCommand, fq.TXfreq.ToString())
                        If (fq.Bandwidth <> Frequency.BANDWIDTHTYPES.UNKNOWN And CurrentRadio.IFprogrammable) Then
                            If fq.Bandwidth = Frequency.BANDWIDTHTYPES.NARROW Then
                                PutInCommandQueue(CurrentRadio.CommandIFBW, "N")
                            End If
                            If fq.Bandwidth = Frequency.BANDWIDTHTYPES.WIDE Then
                                PutInCommandQueue(CurrentRadio.CommandIFBW, "W")
                            End If
                        End If

                        FreqTree.Nodes.Item(ch - 1).Nodes(0).Checked = False
                        FreqTree.Nodes.Item(ch - 1).Nodes(1).Checked = False
                    End If
                End If

                Dim nodeText As String = Trim(Str(FreqTree.Nodes.Item(ch - 1).Nodes(0).Text))

            End If
        Next

        ' Stepping through channels leaves the radio on the last one sent, so this final select
        ' returns it to the channel chosen in the form.
        PutInCommandQueue(CurrentRadio.Channel.Command, CurrentRadio.Channel.Value.ToString())

    End Sub

    Private Sub MyIDBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyIDBox.TextChanged
        ' Mirrors the ID into the unit-ID label as it is typed.
        UnitIdText.Text = MyIDBox.Text
    End Sub

    ''' <summary>
    ''' When focus leaves, the text is normalised by ForceHexString and group 2 is ticked so the
    ''' cleaned ID is written.
    ''' </summary>
    Private Sub MyIDBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyIDBox.Validated
        MyIDBox.Text = ForceHexString(MyIDBox.Text)
        Update2.Checked = True

    End Sub
End Class
