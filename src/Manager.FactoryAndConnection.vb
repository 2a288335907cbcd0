' Handles the factory-calibration, test and connection-setup controls of the Manager form, turning
' user actions into AT commands placed on the shared command queue through PutInCommandQueue.
' Calibration sliders send a value only when the control is enabled and focused, the pipe is
' connected, the radio is in command mode and ComState is READY4COMMAND; any successful send
' clears ChangesSaved until ATSV is queued. The port selector switches MyCommPipe between serial,
' TCP client and TCP server, and reshapes the shared connection panel by hiding, moving or reusing
' controls. HostPortNumber and HostIPaddress are kept in step with the port and address boxes
' through handlers that are removed and added around each reconfiguration. Other handlers tick the
' UpdateN checkboxes so edited setting groups are marked for sending.
Partial Public Class Manager
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Clears both terminal views and refreshes the test settings, then, only in command mode,
    ''' queues the factory read commands in this order, one per calibration value the controls below
    ''' display.
    ''' </summary>
    Private Sub FactoryReadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FactoryReadButton.Click
        TerminalWindow.Text = ""
        MyTerminal.Clear()
        UpdateTestSettings()
        If ConnectedInCommandMode Then
            PutInCommandQueue("ATRT", "")
            PutInCommandQueue("ATR9", "")
            PutInCommandQueue("ATRL", "")
            PutInCommandQueue("ATRH", "")
            PutInCommandQueue("AT$P", "") ' query the power calibration value
            PutInCommandQueue("ATR8", "")
            PutInCommandQueue("ATR0", "")
            PutInCommandQueue("ATRA", "")
            PutInCommandQueue("ATRQ", "") 'rssi threshold
        End If
    End Sub

    ''' <summary>
    ''' Sets the signed ranges of the calibration controls, all -127..127 except the carrier detect
    ''' threshold, which stays at or below 0 with a starting value of -100; Balance starts at 100,
    ''' inside its range. LowBalance and HighBalance get ranges but keep their current values.
    ''' </summary>
    Private Sub SetupFactoryObjects()
        modulation.Minimum = -127
        modulation.Maximum = 127
        modulation.Value = 0
        Balance.Minimum = -127
        Balance.Maximum = 127
        Balance.Value = 100
        LowBalance.Minimum = -127
        LowBalance.Maximum = 127
        HighBalance.Minimum = -127
        HighBalance.Maximum = 127
        FreqOffset.Minimum = -127
        FreqOffset.Maximum = 127
        FreqOffset.Value = 0
        PowerCalibration.Minimum = -127
        PowerCalibration.Maximum = 127
        PowerCalibration.Value = 0
        CarrierDetectThreshold.Minimum = -127
        CarrierDetectThreshold.Maximum = 0
        CarrierDetectThreshold.Value = -100
    End Sub

    ''' <summary>
    ''' Requiring Focused means only a change made by the user sends ATR9; a value set from code
    ''' while another control has focus queues nothing and leaves ChangesSaved alone.
    ''' </summary>
    Private Sub Balance_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Balance.ValueChanged
        TerminalWindow.Text = ""
        If Balance.Enabled And Balance.Focused And MyCommPipe.Connected And ConnectedInCommandMode And ComState = csSTATE.READY4COMMAND Then
            PutInCommandQueue("ATR9", Balance.Value)
            ChangesSaved = False
        End If
    End Sub

    ''' <summary>
    ''' Same guard as Balance_ValueChanged; the high balance value goes out with ATRH.
    ''' </summary>
    Private Sub HighBalance_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighBalance.ValueChanged
        TerminalWindow.Text = ""
        If HighBalance.Enabled And HighBalance.Focused And MyCommPipe.Connected And ConnectedInCommandMode And ComState = csSTATE.READY4COMMAND Then
            PutInCommandQueue("ATRH", HighBalance.Value)
            ChangesSaved = False
        End If
    End Sub
    ''' <summary>
    ''' Same guard as the other calibration handlers; sends the low balance value.
    ''' </summary>
    Private Sub LowBalance_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowBalance.ValueChanged
        TerminalWindow.Text = ""
        If LowBalance.Enabled And LowBalance.Focused And MyCommPipe.Connected And ConnectedInCommandMode And ComState = csSTATE.READY4COMMAND Then
            PutInCommandQueue("ATRl", LowBalance.Value)
            ChangesSaved = False
        End If
    End Sub
    ''' <summary>
    ''' Same guard as the other calibration handlers; the frequency offset goes out with ATR8.
    ''' </summary>
    Private Sub FreqOffset_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreqOffset.ValueChanged
        TerminalWindow.Text = ""
        If FreqOffset.Enabled And FreqOffset.Focused And MyCommPipe.Connected And ConnectedInCommandMode And ComState = csSTATE.READY4COMMAND Then
            PutInCommandQueue("ATR8", FreqOffset.Value)
            ChangesSaved = False
        End If
    End Sub
    ''' <summary>
    ''' Same guard as the other calibration handlers; the modulation value goes out with ATR0.
    ''' </summary>
    Private Sub modulation_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles modulation.ValueChanged
        TerminalWindow.Text = ""
        If modulation.Enabled And modulation.Focused And MyCommPipe.Connected And ConnectedInCommandMode And ComState = csSTATE.READY4COMMAND Then
            PutInCommandQueue("ATR0", modulation.Value)
            ChangesSaved = False
        End If
    End Sub

    ''' <summary>
    ''' Marks the settings as saved once ATSV is queued, without waiting for the radio to reply;
    ''' nothing is queued and the flag is left alone when the pipe is down.
    ''' </summary>
    Private Sub ATSVbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ATSVbutton.Click
        If MyCommPipe.Connected = False Then Exit Sub
        PutInCommandQueue("ATSV", "")
        ChangesSaved = True
    End Sub

    ''' <summary>
    ''' Same guard as the other calibration handlers; the threshold, -127..0, goes out with ATRA.
    ''' </summary>
    Private Sub CarrierDetectThreshold_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarrierDetectThreshold.ValueChanged
        TerminalWindow.Text = ""
        If CarrierDetectThreshold.Enabled And CarrierDetectThreshold.Focused And MyCommPipe.Connected And ConnectedInCommandMode And ComState = csSTATE.READY4COMMAND Then
            PutInCommandQueue("ATRA", CarrierDetectThreshold.Value)
            ChangesSaved = False
        End If
    End Sub

    ''' <summary>
    ''' Disabling these controls also silences their ValueChanged handlers, since each one checks
    ''' Enabled before queuing a command.
    ''' </summary>
    Public Sub NoFactorySettings()
        Balance.Enabled = False
        LowBalance.Enabled = False
        HighBalance.Enabled = False
        modulation.Enabled = False
        FreqOffset.Enabled = False
        PowerCalibration.Enabled = False
        CarrierDetectThreshold.Enabled = False
    End Sub

    ''' <summary>
    ''' Queues ATPO with the argument 10 when the pipe is connected; command mode is not checked
    ''' here.
    ''' </summary>
    Private Sub PO10Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PO10Button.Click
        If MyCommPipe.Connected Then
            PutInCommandQueue("ATPO", "10")
        End If
    End Sub

    ''' <summary>
    ''' Same as PO10Button_Click with the argument 100.
    ''' </summary>
    Private Sub PO100Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PO100Button.Click
        If MyCommPipe.Connected Then
            PutInCommandQueue("ATPO", "100")
        End If
    End Sub

    ''' <summary>
    ''' Shows ErrorLog in a message box on entering the status group when it holds more than two
    ''' characters; an error reading it, such as ErrorLog being Nothing, is swallowed.
    ''' </summary>
    Private Sub StatusGroupBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusGroupBox.Enter
        Try
            If ErrorLog.Length > 2 Then
                MsgBox(ErrorLog)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens the help file named by HelpProvider1 at its contents page.
    ''' </summary>
    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        Help.ShowHelpIndex(Me, HelpProvider1.HelpNamespace)
    End Sub

    ''' <summary>
    ''' ChannelNumber is 1-based, so channel CN maps to tree node CN-1, whose first child holds the
    ''' frequency text; if that node or child is missing the spectrum window centres on 450.000
    ''' instead.
    ''' </summary>
    Private Sub BandScopeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BandScopeButton.Click
        Dim CN As Integer = ChannelNumber.Value
        If ConnectedInCommandMode Then
            ' Cancelling the warning leaves the spectrum window closed and nothing changed.
            If MsgBox("This function may erase the frequency stored in the radio. Do you wish to proceed.", MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
                Exit Sub
            End If
            Spectrum.Show()
            Try
                Spectrum.CenterFreq.Text = FreqTree.Nodes(CN - 1).Nodes(0).Text
            Catch ex As Exception
                Spectrum.CenterFreq.Text = "450.000"
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Re-sends the selected channel's stored frequency after a band sweep; any failure, or not
    ''' being in command mode, ends in the same warning to check the radio.
    ''' </summary>
    Sub RestoreFrequency()
        Dim CN As Integer = ChannelNumber.Value
        If ConnectedInCommandMode Then
            Try
                ' The channel the sweep may have left is selected again, then its frequency comes
                ' from the same tree entry BandScopeButton_Click uses, trimmed and ended with a
                ' carriage return.
                PutInCommandQueue("ATHP", CN.ToString)
                ' The command text keeps its trailing space, so the frequency follows it directly,
                ' e.g. "ATFR " and "451.250" plus a carriage return.
                PutInCommandQueue("ATFR ", Trim(FreqTree.Nodes(CN - 1).Nodes(0).Text) & vbCr)
            Catch ex As Exception
                MsgBox("Error. Could not restore radio's receive frequency. Please check it.")
            End Try
        Else
            MsgBox("Error. Could not restore radio's receive frequency. Please check it.")
        End If
    End Sub

    ''' <summary>
    ''' Ticks the update box of the group this setting belongs to, so that group is marked as
    ''' changed.
    ''' </summary>
    Private Sub GPSmode_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPSmode.SelectedIndexChanged
        Update10.Checked = True ' GPS mode 
    End Sub

    Private Sub DataMute_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataMuteCheck.CheckedChanged
        Update6.Checked = True ' data mute 
    End Sub

    ''' <summary>
    ''' Returns True unless a TDMA model is chosen and its transmit rate is nonzero but below the
    ''' frame time; for example TXrateUD 5 with FrameTime 10 highlights both boxes, unticks Update6
    ''' and returns False, while a rate of 0 or 10 passes.
    ''' </summary>
    Function ValidateSettings() As Boolean
        Dim IsTDMAradio As Boolean = False
        ' Starts at False so an exception thrown before the next assignment still reports failure;
        ' any later exception keeps the value already reached.
        ValidateSettings = False
        Try
            Dim BackColorValue As Color = ModelNumBox.BackColor
            Dim Highlight As Color = Color.LightSalmon
            ValidateSettings = True

            ' Only model indexes 2 and 5 count as TDMA; 1, 3, 4 and any other index skip the rate
            ' check.
            Select Case ModelNumBox.SelectedIndex
                Case 1
                Case 5
                    IsTDMAradio = True
                Case 2
                    IsTDMAradio = True
                Case 3
                Case 4
            End Select

            If IsTDMAradio Then
                If TXrateUD.Value < FrameTime.Value And TXrateUD.Value > 0 Then
                    TXrateUD.BackColor = Highlight
                    FrameTime.BackColor = Highlight
                    Update6.Checked = False
                    ValidateSettings = False
                Else
                    ' Restores the colour taken from ModelNumBox, which stands for the normal
                    ' background.
                    TXrateUD.BackColor = BackColorValue
                    FrameTime.BackColor = BackColorValue
                End If
            End If
            ' The no-report warning shows only when both the transmit rate and the idle rate are
            ' 0, whatever the model.
            If TXrateUD.Value = 0 And IdleRate.Value = 0 Then
                NoReportWarning.Visible = True
            Else
                NoReportWarning.Visible = False
            End If
        Catch ex As Exception
        End Try

    End Function

    Private Sub StopBitsUD_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopBitsUD.ValueChanged
        Update3.Checked = True
    End Sub

    Private Sub TDMAsettings_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TDMAsettings.Enter

    End Sub

    Private Sub WMXToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WMXToolStripMenuItem.Click
        WMX.Show()
    End Sub

    Private Sub Manager_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick

    End Sub

    ''' <summary>
    ''' Keeps ManDownEnabled in step with the timer: any value above 0 ticks it, 0 clears it.
    ''' </summary>
    Private Sub ManDownTimer_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManDownTimer.ValueChanged
        If ManDownTimer.Value > 0 Then
            ManDownEnabled.Checked = True

        Else
            ManDownEnabled.Checked = False
        End If
        UpdatePL1.Checked = True

    End Sub

    ''' <summary>
    ''' Pairs with ManDownTimer_ValueChanged without looping: ticking with a timer of 0 sets it to
    ''' 15, whose handler ticks the box again, already ticked, so no further event fires; unticking
    ''' sets the timer to 0, whose handler clears the already-clear box.
    ''' </summary>
    Private Sub ManDownEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManDownEnabled.CheckedChanged
        If ManDownEnabled.Checked Then
            If ManDownTimer.Value = 0 Then ManDownTimer.Value = 15
        Else
            If ManDownTimer.Value > 0 Then ManDownTimer.Value = 0
        End If
    End Sub


    ''' <summary>
    ''' A rate of 0 turns NMEA output off in the radio model and disables the sentence list; any
    ''' other rate turns it on. When CurrentRadio is Nothing the handler leaves before ticking
    ''' Update5.
    ''' </summary>
    Private Sub NMEAinterval_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NMEArateUD.ValueChanged
        Try
            If CurrentRadio Is Nothing Then Exit Sub
            If CurrentRadio.GPSfeatures IsNot Nothing Then
                If CurrentRadio.GPSfeatures.NMEAout IsNot Nothing Then
                    If NMEArateUD.Value = 0 Then
                        CurrentRadio.GPSfeatures.NMEAout.Value = "0"
                        NMEAListBox.Enabled = False
                    Else
                        CurrentRadio.GPSfeatures.NMEAout.Value = "1"
                        NMEAListBox.Enabled = True

                    End If
                End If

            End If
            Update5.Checked = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same guard as the other calibration handlers, with the power calibration value sent through
    ''' AT$P.
    ''' </summary>
    Private Sub PowerCalibration_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PowerCalibration.ValueChanged
        TerminalWindow.Text = ""

        If PowerCalibration.Focused And PowerCalibration.Enabled And MyCommPipe.Connected And ConnectedInCommandMode And ComState = csSTATE.READY4COMMAND Then
            PutInCommandQueue("AT$P", PowerCalibration.Value)
        End If
    End Sub

    Private Sub ShowSerialViewerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SerialViewer.Show()
    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    Private Sub ConfigureTCPIPConnectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Nothing happens until MyCommPipe exists; after that the selected entry decides the
    ''' communication method, and each branch reshapes the panel before reading values from it.
    ''' </summary>
    Private Sub ComPortList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComPortList.SelectedIndexChanged

        If MyCommPipe Is Nothing Then Exit Sub
        ' The entry picked, a port or a TCP method, is what manager.ini brings back at start.
        ManagerIOport = ComPortList.SelectedItem

        ' TCP client: TelnetMode runs first so the port box exists, then the pipe takes the stored
        ' host address and the box's port.
        If ComPortList.SelectedItem = TCPCLIENT_TXT Then
            MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.TCPclient)

            TelnetMode()
            MyCommPipe.HostIP = HostIPaddress
            MyCommPipe.HostPort = TCPportNumBox.Value
            Return

        End If

        ' TCP server: only the port is passed here; the listening address hint is set inside
        ' TCPServerMode.
        If ComPortList.SelectedItem = TCPSERVER_TXT Then
            MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.TCPserver)
            TCPServerMode()
            MyCommPipe.HostPort = TCPportNumBox.Value
            Exit Sub
        End If


        'For the a serial com port:
        MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.COMport)
        ' COMportMode must run before the reads below, because it fills the baud and parity lists
        ' and selects the entries those reads use.
        COMportMode() 'Turn on com port options and turn off telnet options



        MyCommPipe.COMbaud = StringToInt(COMBaudBox.Text)
        MyCommPipe.COMbits = COMbits.Value
        MyCommPipe.COMbaud = StringToInt(COMBaudBox.Text)
        MyCommPipe.COMstop = StopUD.Value
        MyCommPipe.COMport = ComPortList.SelectedItem
        MyCommPipe.COMparity = ParityCombo.Text
    End Sub


    ''' <summary>
    ''' Restores the serial layout: COMbits is set back to a 5..8 bit count, and the baud, parity
    ''' and stop-bit controls are refilled and set from the pipe's current settings.
    ''' </summary>
    Sub COMportMode()

        COMBaudBox.Visible = True
        If TCPhostIP IsNot Nothing Then TCPhostIP.Visible = False
        ' Detaches the port handler from COMbits, which TCPServerMode may have attached when it
        ' reused COMbits as the port box, so bit-count changes no longer overwrite HostPortNumber.
        RemoveHandler COMbits.ValueChanged, AddressOf HostPort_valuechanged
        RemoveHandler COMBaudBox.SelectedIndexChanged, AddressOf COMBaudBox_SelectedIndexChanged
        If TCPportNumBox IsNot Nothing Then TCPportNumBox.Visible = False
        COMbits.Visible = True
        COMbits.Minimum = 5
        COMbits.Maximum = 8
        ' MyCommPipe.COMbits has to lie in 5..8 here, or NumericUpDown throws when Value is set.
        COMbits.Value = MyCommPipe.COMbits
        Label5.Text = "Baud Rate"
        Label30.Text = "Bits"
        AutoDetect.Visible = True
        TB_IO_CD.Visible = True
        TB_IO_DSR.Visible = True
        TB_IO_CTS.Visible = True
        CB_DTROn.Visible = True
        CB_RTSOn.Visible = True


        ' The baud handler is detached during the refill, so clearing the list and selecting index
        ' 0 do not fire it; it is attached again right after.
        COMBaudBox.Items.Clear()
        COMBaudBox.Items.Add("1200")
        COMBaudBox.Items.Add("2400")
        COMBaudBox.Items.Add("4800")
        COMBaudBox.Items.Add("9600")
        COMBaudBox.Items.Add("19200")
        COMBaudBox.Items.Add("38400")
        COMBaudBox.Items.Add("57600")
        COMBaudBox.Items.Add("115200")

        COMBaudBox.SelectedIndex = 0
        AddHandler COMBaudBox.SelectedIndexChanged, AddressOf COMBaudBox_SelectedIndexChanged

        ' Configure Parity
        ParityCombo.Items.Clear()
        ParityCombo.Items.Add("N")
        ParityCombo.Items.Add("O")
        ParityCombo.Items.Add("E")
        ParityCombo.Items.Add("S")
        ParityCombo.SelectedIndex = 0
        ParityCombo.Visible = True

        ' Configure Stop bit Up Down Box
        StopUD.Minimum = 1
        StopUD.Maximum = 2
        StopUD.Visible = True

        ' An empty parity defaults to N before the parity list is positioned on it.
        If MyCommPipe.COMparity = "" Then MyCommPipe.COMparity = "N"
        PositionCombo(ParityCombo, MyCommPipe.COMparity)
        PositionUpDown(StopUD, MyCommPipe.COMstop)
        ' PositionCombo reports a negative result when the baud rate is not in the list; 9600 is
        ' then selected instead, e.g. for a stored rate of 300.
        If PositionCombo(COMBaudBox, MyCommPipe.COMbaud.ToString) < 0 Then
            PositionCombo(COMBaudBox, "9600")
        End If

    End Sub

    ''' <summary>
    ''' Switches the panel to TCP client: serial controls are hidden, a port box takes the bit-count
    ''' spot at width 50 and an address box takes the baud box's spot. Both boxes are created on
    ''' first use. Exceptions are swallowed, so a failure leaves the panel half switched.
    ''' </summary>
    Sub TelnetMode()
        Dim TheSize As New Size
        Try

            If TCPhostIP Is Nothing Then TCPhostIP = New TextBox
            If TCPportNumBox Is Nothing Then TCPportNumBox = New NumericUpDown

            If TCPServerIP IsNot Nothing Then TCPServerIP.Visible = False

            RemoveHandler COMBaudBox.SelectedIndexChanged, AddressOf COMBaudBox_SelectedIndexChanged
            ' Each handler is removed before it is added, so repeated switches leave one
            ' subscription, not one more each time.
            RemoveHandler TCPportNumBox.ValueChanged, AddressOf HostPort_valuechanged



            COMbits.Visible = False
            Label5.Text = "IP Address"
            AutoDetect.Visible = False
            TB_IO_CD.Visible = False
            TB_IO_DSR.Visible = False
            TB_IO_CTS.Visible = False
            CB_DTROn.Visible = False
            CB_RTSOn.Visible = False
            ParityCombo.Visible = False
            StopUD.Visible = False
            COMBaudBox.Visible = False
            COMbits.Visible = False
            TCPportNumBox.Location = COMbits.Location

            TCPportNumBox.Visible = True
            TheSize.Height = COMbits.Size.Height
            TheSize.Width = 50

            TCPportNumBox.Size = TheSize
            TCPportNumBox.Enabled = True
            TCPportNumBox.Parent = COMbits.Parent
            TCPportNumBox.Minimum = 2
            TCPportNumBox.Maximum = 65500
            ' The port range is 2..65500; a stored HostPortNumber outside it makes Value throw and
            ' ends the switch at this step.
            TCPportNumBox.Value = HostPortNumber
            Label30.Text = "Port Num"
            TCPportNumBox.TabIndex = 99
            AddHandler TCPportNumBox.ValueChanged, AddressOf HostPort_valuechanged

            RemoveHandler TCPhostIP.TextChanged, AddressOf HostIP_textchanged
            ' The address text is set while its handler is detached, so loading HostIPaddress does
            ' not write it straight back.
            TCPhostIP.Text = HostIPaddress
            TCPhostIP.Location = COMBaudBox.Location
            TCPhostIP.Parent = COMBaudBox.Parent
            TCPhostIP.Visible = True
            TCPhostIP.Enabled = True
            TCPhostIP.TabIndex = 98
            AddHandler TCPhostIP.TextChanged, AddressOf HostIP_textchanged

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Switches the panel to TCP server: COMbits itself becomes the port box and a combo of this
    ''' machine's IPv4 addresses replaces the baud box. Exceptions are swallowed here too.
    ''' </summary>
    Sub TCPServerMode()

        Try

            If TCPportNumBox Is Nothing Then TCPportNumBox = New NumericUpDown
            COMbits.Visible = False
            Label5.Text = "My IP Addr."
            AutoDetect.Visible = False
            TB_IO_CD.Visible = False
            TB_IO_DSR.Visible = False
            TB_IO_CTS.Visible = False
            ParityCombo.Visible = False
            StopUD.Visible = False
            COMBaudBox.Visible = False
            RemoveHandler TCPportNumBox.ValueChanged, AddressOf HostPort_valuechanged
            ' From here TCPportNumBox refers to the COMbits control, so the port range, value and
            ' handler below apply to COMbits until COMportMode resets its range and detaches the
            ' handler.
            TCPportNumBox = COMbits
            TCPportNumBox.Visible = True
            TCPportNumBox.Enabled = True
            TCPportNumBox.Parent = COMbits.Parent
            TCPportNumBox.Minimum = 2
            TCPportNumBox.Maximum = 65500
            TCPportNumBox.Value = HostPortNumber
            Label30.Text = "Port Num"
            TCPportNumBox.TabIndex = 99
            AddHandler TCPportNumBox.ValueChanged, AddressOf HostPort_valuechanged
            If TCPhostIP IsNot Nothing Then
                TCPhostIP.Visible = False
                TCPhostIP.Enabled = False
            End If

            If TCPServerIP Is Nothing Then TCPServerIP = New ComboBox

            ' Detached while the list is cleared and refilled, so selecting the first address does
            ' not fire the selection handler.
            RemoveHandler TCPServerIP.SelectedIndexChanged, AddressOf ServerIP_SelectionChanged


            TCPServerIP.Items.Clear()

            Dim ServerIPlist As ArrayList = TelnetClient.FindMyIPv4List
            If ServerIPlist.Count > 0 Then
                For Each IP As String In ServerIPlist
                    TCPServerIP.Items.Add(IP)
                Next
            End If

            ' With at least one local address, the first becomes the pipe's server address hint;
            ' with none, the hint is left as it was.
            If TCPServerIP.Items.Count > 0 Then
                TCPServerIP.SelectedIndex = 0
                MyCommPipe.ServerAddrHint = TCPServerIP.SelectedItem
            End If

            TCPServerIP.Location = COMBaudBox.Location
            TCPServerIP.Parent = COMBaudBox.Parent
            TCPServerIP.Size = COMBaudBox.Size
            ' The combo copies the baud box's size, one pixel narrower.
            Dim TShortBox As Size = COMBaudBox.Size
            TShortBox.Width -= 1
            TCPServerIP.Size = TShortBox
            TCPServerIP.Visible = True
            TCPServerIP.TabIndex = 98
            TCPServerIP.Enabled = True


            AddHandler TCPServerIP.SelectedIndexChanged, AddressOf ServerIP_SelectionChanged
            Refresh()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Copies the port box's value into HostPortNumber; a sender of any other type fails the cast
    ''' and the error is swallowed.
    ''' </summary>
    Sub HostPort_valuechanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim MySender As NumericUpDown = CType(sender, NumericUpDown)
            HostPortNumber = MySender.Value
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Copies the address box's text into HostIPaddress; a sender that is not a TextBox is ignored
    ''' the same way.
    ''' </summary>
    Sub HostIP_textchanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim MySender As TextBox = CType(sender, TextBox)
            HostIPaddress = MySender.Text
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Switches to the basic view and shows Label30; the expert view does not touch Label30.
    ''' </summary>
    Private Sub BasicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BasicToolStripMenuItem.Click
        Try
            ProgramOperation = viewMODES.BASIC ' basic program display
            ChangeProgramMode()
            Label30.Visible = True
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ExpertToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpertToolStripMenuItem.Click
        Try
            ProgramOperation = viewMODES.EXPERT

            ChangeProgramMode()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the feature tabs for CurrentRadio and then clears the update boxes; an exception in
    ''' the rebuild skips the clearing.
    ''' </summary>
    Sub ChangeProgramMode()
        'Call sub to only show the selected items. 
        Try
            BuildFeatureTabs(CurrentRadio)
            ClearUpdateChecks()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RXallButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RXallButton.CheckedChanged
        ' Compares runtime type names: only when the sender's type differs from AddrMask's is the
        ' mask rewritten, to 0000 for all radios; the update box is ticked in either case.
        If sender.GetType.ToString <> AddrMask.GetType.ToString Then ' This supresses events generated from changes to the Value property
            If RXallButton.Checked Then AddrMask.Text = "0000" ' match all radios
        End If
        Update2.Checked = True

    End Sub

    ''' <summary>
    ''' Same rule as RXallButton_CheckedChanged, with the mask set to FFFF.
    ''' </summary>
    Private Sub RXmeButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RXmeButton.CheckedChanged
        If sender.GetType.ToString <> AddrMask.GetType.ToString Then ' This supresses events generated from changes to the Value property
            If RXmeButton.Checked Then AddrMask.Text = "FFFF" 'match the radio's ID
        End If
        Update2.Checked = True

    End Sub

    ''' <summary>
    ''' Each guard exits silently: no SHIFT, no connection or a transmission already running all
    ''' leave the queue untouched.
    ''' </summary>
    Private Sub Minus70dBmButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Minus70dBmButton.Click
        If My.Computer.Keyboard.ShiftKeyDown() = False Then Exit Sub ' Require SHIFT key to be pressed
        If MyCommPipe.Connected = False Then Exit Sub
        If RadioIsTransmitting Then Exit Sub

        PutInCommandQueue("AT$B", "") ' Start transmitter 

    End Sub

    ''' <summary>
    ''' Same three guards as Minus70dBmButton_Click, then queues AT$A.
    ''' </summary>
    Private Sub Minus100dBmButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Minus100dBmButton.Click
        If My.Computer.Keyboard.ShiftKeyDown() = False Then Exit Sub ' Require SHIFT key to be pressed
        If MyCommPipe.Connected = False Then Exit Sub
        If RadioIsTransmitting Then Exit Sub
        PutInCommandQueue("AT$A", "") 'Start rx
    End Sub

    Private Sub DTRindicator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' The channel buttons set TestChannel directly, upper 3, mid 2, low 1, with 4 and 5 further
    ''' down.
    ''' </summary>
    Private Sub UpperButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpperButton.Click
        TestChannel.Value = 3
    End Sub

    Private Sub MidButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MidButton.Click
        TestChannel.Value = 2
    End Sub

    Private Sub LowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowButton.Click
        TestChannel.Value = 1
    End Sub

    Private Sub FactoryBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FactoryBox.Enter

    End Sub

    Private Sub FactoryBox_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FactoryBox.GotFocus

    End Sub

    Private Sub Minus70dBmButton_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Minus70dBmButton.DoubleClick

    End Sub

    Private Sub Minus100dBmButton_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Minus100dBmButton.DoubleClick


    End Sub

    Private Sub TechTableButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TechTableButton.Click
        DefaultValues.Show()
    End Sub

    Private Sub AdvancedGroup1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvancedGroup1.Enter

    End Sub

    Private Sub Update1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Update1.CheckedChanged

    End Sub

    ''' <summary>
    ''' Ticks the first two child entries of every channel node in the frequency tree; a node with
    ''' fewer children throws, and the swallowed error stops the loop there, leaving later nodes
    ''' unticked.
    ''' </summary>
    Private Sub Update1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Update1.MouseDown
        Try

            For X As Integer = 0 To FreqTree.Nodes.Count - 1
                FreqTree.Nodes(X).Nodes(0).Checked = True
                FreqTree.Nodes(X).Nodes(1).Checked = True
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Interaction_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Interaction.GotFocus
        UpdateTestSettings()

    End Sub

    ''' <summary>
    ''' Queues ATTD with argument 8 when connected and turns the unkey button red.
    ''' </summary>
    Private Sub TXPreambleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXPreambleButton.Click
        If MyCommPipe.Connected Then
            PutInCommandQueue("ATTD", "8")
            ' While this flag stays set, Minus70dBmButton and Minus100dBmButton do nothing.
            RadioIsTransmitting = True
            UnkeyButton.BackColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' An empty box shows a prompt and leaves DestID at 0; text that is not a whole number in Int16
    ''' range also gives 0, so neither case sends anything.
    ''' </summary>
    Private Sub PingButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PingButton.Click
        Dim DestID As Int16
        If PingIDbox.Text.Length = 0 Then
            MsgBox("Enter and ID to send the PING message to.")
            DestID = 0
        Else
            Try
                DestID = Convert.ToInt16(PingIDbox.Text)
            Catch ex As Exception
                DestID = 0
            End Try
        End If
        Try
            ' Only IDs 1..9998 are sent, and only in command mode; otherwise the result label is
            ' hidden.
            If MyCommPipe.Connected And DestID < 9999 And DestID > 0 And ConnectedInCommandMode Then
                PingResult.Visible = True
                TerminalWindow.Text = ""
                PingResult.Text = "Sending..."
                ' Pads the ID to four digits: 42 becomes 000042, whose last four characters give
                ' 0042.
                PutInCommandQueue("PING", Strings.Right("0000" & DestID.ToString.Trim, 4))
            Else
                PingResult.Visible = False ' hide it unless connected
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the RSSI value queues a read of the threshold when connected.
    ''' </summary>
    Private Sub RSSIval_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RSSIval.MouseClick
        If MyCommPipe.Connected = False Then Exit Sub
        PutInCommandQueue("ATRQ", "")

    End Sub

    Private Sub RSSIval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RSSIval.TextChanged

    End Sub

    ''' <summary>
    ''' Sends every stored frequency through StoreFrequencies, passing True.
    ''' </summary>
    Private Sub SendAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendAllButton.Click
        Call StoreFrequencies(True)
    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub

    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click

    End Sub
    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub CH4button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CH4button.Click
        TestChannel.Value = 4
    End Sub
    Private Sub Ch5button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ch5button.Click
        TestChannel.Value = 5
    End Sub

End Class
