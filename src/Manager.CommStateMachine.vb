' Drives the radio link through a state machine held in ComState, one step per call of
' RunCommStateMachine, and then refreshes controls and moves bytes between the pipe and
' ProcessNewData. A link test opens the pipe, sends +++, handles an optional password prompt, may
' turn off echo, queues serial-number and firmware queries, and settles in READY4COMMAND. Other
' uses stay in RADIO_IS_CONNECTED and forward queue entries as they are. In command mode,
' CommandQueue(1) is sent one entry at a time. The machine then waits in WAIT4RESPONSE or
' WAIT4PINGANSWER until NewComms.Response changes or ComTimer passes a limit, and returns to
' READY4COMMAND. ComTimer is zeroed at transitions and compared with per-state limits; failed
' command-mode entry retries and, with auto-detect on a COM port, cycles baud rates and data bits.
Option Explicit On

Imports System
Imports System.IO 'for Directory
Imports System.IO.Ports 'for System.IO.Ports.SerialPort
Imports System.Threading 'for Thread.Sleep(xx) 'for Timers
Imports Microsoft.VisualBasic
Imports System.Text

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call does the current state's work and may change ComState, so a chain such as
    ''' OPEN_CONNECTION, WAITING_TO_CONNECT, COMOPEN_BUT_OFFLINE advances one state per call. The
    ''' tail then runs whatever the state: it sets the command-mode buttons from
    ''' ConnectedInCommandMode, updates the per-method controls and, while connected, reads and
    ''' writes pipe data. Timer1.Interval is set by state: 200 in IDLE, 25 in transparent mode, 50
    ''' during +++, 3 or 20 in READY4COMMAND and 10 just after a send.
    ''' </summary>
    Public Sub RunCommStateMachine()

        Select Case ComState
            ' IDLE repeats its resets on every call while idle. Clearing CommandModeTries and
            ' DataBitTries gives the next link test a fresh set of retries, and CurrentOperation
            ' goes back to NONE.
            Case csSTATE.IDLE
                Me.Cursor = Cursors.Default
                FactoryReadIn = False
                TerminalWindow.ShellTextBackColor = Color.Gainsboro
                If Not MyTerminal Is Nothing Then
                    MyTerminal.ConnectedLook(False)
                End If
                AdvancedLabel.Text = "Radio must be On-Line to execute the functions."
                DiscoverButton.Text = "Discover Radio"
                DiscoverButton.Enabled = True

                RadioStatus.Text = "Radio: Off-Line"
                VersionBox.Text = ""
                VersionBox.BackColor = Color.White
                VersionBox.Enabled = False
                ' The OnLineButton caption names the next action for the chosen method: Listen for
                ' a COM port or TCP server, Connect for a TCP client.
                Select Case MyCommPipe.MyCommMethod
                    Case CommunicationPipe.CommunicationMethod.COMport
                        OnLineButton.Text = "Listen"
                        StatusTextTop.Text = ComPortList.Text & " is closed."
                    Case CommunicationPipe.CommunicationMethod.TCPclient
                        OnLineButton.Text = "Connect"
                        StatusTextTop.Text = "TCP socket not connected."
                    Case CommunicationPipe.CommunicationMethod.TCPserver
                        OnLineButton.Text = "Listen"
                        StatusTextTop.Text = "TCP server is closed."
                End Select
                ComTimer = 0
                ConnectedInCommandMode = False
                Timer1.Interval = 200
                ' Closing here ends a link left open by any state that jumps straight to IDLE,
                ' such as EXIT_COMMAND_MODE in READY4COMMAND or EXIT in the queue.
                If MyCommPipe.Connected Then
                    MyCommPipe.Close()
                End If
                CommandModeTries = 0 'for next time
                DataBitTries = 0
                CurrentOperation = Operations.NONE
                RetrieveGroup.Enabled = False
                BandScopeButton.Enabled = False
                ErrorLog = ""

            ' OPEN_CONNECTION only hands over to WAITING_TO_CONNECT, so the connect work happens
            ' on the following call.
            Case csSTATE.OPEN_CONNECTION
                ComState = csSTATE.WAITING_TO_CONNECT

            ' The link is opened once. A TCP client or server then waits in COMOPEN_BUT_OFFLINE
            ' for the other end; a link that cannot be opened goes back to IDLE.
            Case csSTATE.WAITING_TO_CONNECT
                ' Old received data is cleared before connecting, and HostIP and HostPort are set
                ' on every attempt, whatever the method.
                ClearMyComData()
                MyCommPipe.HostIP = HostIPaddress
                MyCommPipe.HostPort = HostPortNumber
                If MyCommPipe.ConnectPipe() Then ComState = csSTATE.COMOPEN_BUT_OFFLINE Else ComState = csSTATE.IDLE

            Case csSTATE.COMOPEN_BUT_OFFLINE
                ' Only a link test starts the +++ search. Otherwise the link is used transparently.
                If MyCommPipe.Connected Then
                    If CurrentOperation = Operations.LINK_TEST Then
                        ComState = csSTATE.SEND_PLUSPLUSPLUS
                    Else
                        ComState = csSTATE.RADIO_IS_CONNECTED
                    End If
                End If
                ' This timeout is tested after the Connected check. In a pass where TimeSinceOpen
                ' is above 5, a COM port or TCP client ends in IDLE with the pipe closed. A TCP
                ' server has no such limit and keeps listening.
                Select Case MyCommPipe.MyCommMethod
                    Case CommunicationPipe.CommunicationMethod.COMport
                        If MyCommPipe.TimeSinceOpen > 5 Then
                            ComState = csSTATE.IDLE
                            MyCommPipe.Close()
                        End If
                    Case CommunicationPipe.CommunicationMethod.TCPclient
                        StatusTextTop.Text = "TCP client calling " & MyCommPipe.InterfaceText
                        If MyCommPipe.TimeSinceOpen > 5 Then
                            ComState = csSTATE.IDLE
                            MyCommPipe.Close()
                        End If
                    Case CommunicationPipe.CommunicationMethod.TCPserver
                        OnLineButton.Text = STOP_SERVER
                        StatusTextTop.Text = "Server listening on " & MyCommPipe.HostPort.ToString
                End Select


            ' Transparent mode: ConnectedInCommandMode stays False, so the ping, read and store
            ' controls stay disabled. The machine leaves for IDLE when the pipe reports not
            ' connected or the operation is EXIT_COMMAND_MODE.
            Case csSTATE.RADIO_IS_CONNECTED
                RadioStatus.Text = "Radio: Operational, not command mode."
                DiscoverButton.Text = "Discover Radio"
                ConnectedInCommandMode = False
                Timer1.Interval = 25
                TerminalWindow.ShellTextBackColor = Color.FromArgb(&HFF, &HFF, &H80)
                If Not MyTerminal Is Nothing Then
                    MyTerminal.ConnectedLook(True)
                End If

                OnLineButton.Text = "Disconnect"
                StatusTextTop.Text = "Connected to radio. " & MyCommPipe.InterfaceText
                If MyCommPipe.Connected = False Then
                    'MyCommPipe.Connected() reads Tcp or Com, just know that if they return false, we should close shop.
                    ComState = csSTATE.IDLE
                End If
                If CurrentOperation = Operations.EXIT_COMMAND_MODE Then
                    ComState = csSTATE.IDLE
                End If
                ' Each pass writes at most one queue entry and waits for no reply. A command that
                ' trims and upper-cases to ASCII writes only its parameter, with no CR. Any other
                ' entry goes out as command, space, parameter and CR, so command CMD with
                ' parameter 5 is sent as "CMD 5" followed by CR.
                If CommandQueue(1).EntryInQueue = True Then
                    ClearMyComData()
                    Select Case CommandQueue(1).CommandToSend.Trim.ToUpper
                        Case "ASCII"
                            MyCommPipe.Write(CommandQueue(1).ParameterToSend)
                        Case Else
                            MyCommPipe.Write(CommandQueue(1).CommandToSend & " " & CommandQueue(1).ParameterToSend & vbCr)
                    End Select
                    RemovedFromQueue()
                End If


            ' Starts one command-mode attempt. A failed +++ write is ignored, so the wait state
            ' and its timeout decide the outcome. CommandSent is set to +++ for the response
            ' handling and the error-log text that read it.
            Case csSTATE.SEND_PLUSPLUSPLUS
                ClearMyComData()
                NoFactorySettings()
                Timer1.Interval = 50
                StatusTextTop.Text = "Searching for Radio on " & MyCommPipe.InterfaceText
                If MyCommPipe.Connected Then
                    Try : MyCommPipe.Write("+++") : Catch ex As Exception : End Try
                    NewComms.CommandSent = "+++"
                    ComState = csSTATE.WAIT4COMMAND_MODE
                    ComTimer = 0.0
                Else
                    ComState = csSTATE.IDLE
                End If

            ' A COM port gets 1.5 of ComTimer to answer +++, other methods 5. The timeout is
            ' tested before the OK, so an OK seen in the same pass still moves on to
            ' WAIT4PASSWORDPROMPT.
            Case csSTATE.WAIT4COMMAND_MODE
                If MyCommPipe.MyCommMethod = CommunicationPipe.CommunicationMethod.COMport And ComTimer > 1.5 Then
                    ComState = csSTATE.FAILED_ENTERING
                ElseIf ComTimer > 5 Then
                    ComState = csSTATE.FAILED_ENTERING
                End If
                ' Only an OK moves on. If ProcessRadioResponses throws, the state stays and the
                ' timeout still applies.
                If NewComms.Response = RadioResponses.GotOK Then
                    Try
                        ProcessRadioResponses()
                        ComState = csSTATE.WAIT4PASSWORDPROMPT
                        ComTimer = 0.0
                    Catch ex As Exception
                    End Try
                End If


            ' If no prompt arrives within 0.5, the machine moves to OK_PASSWORD_STATE without
            ' resetting ComTimer. That state's own 0.5 limit is then already passed on arrival, so
            ' only a GotOK seen in that first pass keeps it out of FAILED_ENTERING.
            Case csSTATE.WAIT4PASSWORDPROMPT
                If ComTimer > 0.5 Then
                    ComState = csSTATE.OK_PASSWORD_STATE
                End If
                ' On a password prompt, the buffers are cleared, the timer restarts for
                ' GET_PASS_FROM_USER and the password form is shown. Exceptions here are
                ' swallowed.
                If NewComms.GotPASSprompt Then
                    Try
                        ClearMyComData()
                        ComState = csSTATE.GET_PASS_FROM_USER
                        ComTimer = 0.0
                        StatusTextTop.Text = "Get Password from User."
                        DiscoverButton.Text = "Disconnect"
                        If PassWordForm.Visible = True Then
                            PassWordForm.Close()
                        End If

                        PassWordForm.Close()
                        PassWordForm.Show()
                    Catch ex As Exception
                    End Try
                End If


            ' Waits for the user to dismiss the password form. The first pass in which it is
            ' hidden sends ThePassWord followed by CR and restarts the timer. If MAX_PASS_WAIT
            ' passes first, the attempt fails and the form is closed.
            Case csSTATE.GET_PASS_FROM_USER

                If PassWordForm.Visible = False Then 'then we are ready to send
                    MyCommPipe.Write(ThePassWord & vbCr)
                    ComState = csSTATE.SENDPASSWORD_STATE
                    ComTimer = 0.0
                    StatusTextTop.Text = "Sending Password."
                    DiscoverButton.Text = "Disconnect"
                End If
                If ComTimer > MAX_PASS_WAIT Then ComState = csSTATE.FAILED_ENTERING : PassWordForm.Close()


            ' Waits up to ENTERED_PASS_WAIT for the OK to the password. The OK is tested second,
            ' so it overrides a timeout reached in the same pass.
            Case csSTATE.SENDPASSWORD_STATE
                If ComTimer > ENTERED_PASS_WAIT Then
                    ComState = csSTATE.FAILED_ENTERING
                End If
                If NewComms.Response = RadioResponses.GotOK Then
                    ComState = csSTATE.OK_PASSWORD_STATE
                End If

            ' Confirms command mode and picks the next step. When CurrentRadio.ComPorts is
            ' Nothing, the IO check is skipped and the machine goes straight to GET_RADIO_INFO.
            Case csSTATE.OK_PASSWORD_STATE
                If ComTimer > 0.5 Then
                    ComState = csSTATE.FAILED_ENTERING
                End If
                If NewComms.Response = RadioResponses.GotOK Then
                    Try
                        ProcessRadioResponses()
                        ClearMyComData()
                        If CurrentRadio.ComPorts Is Nothing = True Then
                            ComState = csSTATE.GET_RADIO_INFO
                        Else
                            ComState = csSTATE.SENSE_IO
                        End If
                    Catch ex As Exception
                    End Try
                End If


            ' Arms the reply fields so WAIT_FOR_IO_INFO can tell a fresh reply: Response goes back
            ' to NothingYet, TotalLines to 0, and CommandSent becomes the query. It then writes
            ' the first port's IO-mode query slowly. An empty ComPorts also skips to
            ' GET_RADIO_INFO.
            Case csSTATE.SENSE_IO
                If CurrentRadio.ComPorts Is Nothing = False AndAlso CurrentRadio.ComPorts.Count > 0 Then
                    ComTimer = 0 'So we can count how long to wait and if we need to exit
                    NewComms.Response = RadioResponses.NothingYet 'So we can notice
                    NewComms.TotalLines = 0
                    NewComms.CommandSent = CurrentRadio.ComPorts(0).IOmode.Command
                    MyCommPipe.WriteSlow(CurrentRadio.ComPorts(0).IOmode.Command & vbCr)
                    ComState = csSTATE.WAIT_FOR_IO_INFO
                Else
                    ComState = csSTATE.GET_RADIO_INFO
                End If


            ' Gives the IO query 1.5 to answer. A reply counts only with an OK and more than one
            ' line, and the line at index TotalLines - 1 is parsed as an integer. A value of 3
            ' sets the first port's Echo value to false, slowly writes the echo command with that
            ' value and moves on. A line that is not a number moves on at once; any other number
            ' waits out the 1.5 timeout.
            Case csSTATE.WAIT_FOR_IO_INFO
                If ComTimer > 1.5 Then
                    ComState = csSTATE.GET_RADIO_INFO
                End If
                If NewComms.Response = RadioResponses.GotOK And NewComms.TotalLines > 1 Then
                    ProcessRadioResponses()

                    Dim ParamOut As Integer = 0
                    If Integer.TryParse(Lines(NewComms.TotalLines - 1), ParamOut) = True Then
                        If ParamOut = 3 Then
                            TerminalWindow.WriteText(vbCrLf & "-- Automatically Disabling Echo! --" & vbCrLf)
                            CurrentRadio.ComPorts(0).Echo.SetBinaryOneValue(False)
                            MyCommPipe.WriteSlow(CurrentRadio.ComPorts(0).Echo.Command & " " & CurrentRadio.ComPorts(0).Echo.Value & vbCr)

                            ComTimer = 0 'So we can count how long to wait and if we need to exit
                            NewComms.Response = RadioResponses.NothingYet 'So we can notice
                            NewComms.TotalLines = 0
                            ComState = csSTATE.GET_RADIO_INFO
                        End If
                    Else
                        ComState = csSTATE.GET_RADIO_INFO
                    End If
                End If


            ' Waits until the slow write is done or 1.5 has passed, so these queries follow it. It
            ' then queues the serial-number and firmware-version commands for READY4COMMAND to
            ' send one at a time.
            Case csSTATE.GET_RADIO_INFO
                If ComTimer > 1.5 Or MyCommPipe.DoneWithSlowWrite = True Then
                    'Put in command queue: serial number, firmware version.
                    PutInCommandQueue(CurrentRadio.SerialNumber.Command, "")
                    PutInCommandQueue(CurrentRadio.FirmwareVersion.Command, "")
                    ComState = csSTATE.READY4COMMAND
                    ComTimer = 0
                    StatusTextTop.Text = "Radio is On-Line."
                    DiscoverButton.Text = "Disconnect"
                End If


            ' Each failure closes the pipe and counts a try. Below 3 tries the machine heads back
            ' to SEND_PLUSPLUSPLUS; at 3 it reports that no radio was found and goes to IDLE.
            Case csSTATE.FAILED_ENTERING
                'Return to what we were doing, except restart up to 3 times.
                MyCommPipe.Close()
                CommandModeTries = CommandModeTries + 1
                If CommandModeTries < 3 Then
                    Me.Cursor = Cursors.WaitCursor
                    'Go back and try again
                    ComState = csSTATE.SEND_PLUSPLUSPLUS
                    ' With auto-detect on a COM port, CommandModeTries is reset, so the three-try
                    ' limit never ends the search. BaudTries is raised before the Select, so
                    ' starting from 0 the rates tried are 4800, 38400, 1200 and 19200. The fifth
                    ' failure resets BaudTries, selects 9600 and flips the data bits between 7 and
                    ' 8. When DataBitTries passes 2, on the third flip, the search stops in IDLE.
                    ' The pipe is closed and reopened before the next +++.
                    If AutoDetect.Checked = True And MyCommPipe.MyCommMethod = CommunicationPipe.CommunicationMethod.COMport Then
                        BaudTries = BaudTries + 1
                        CommandModeTries = 0 'so we can start at the beginning of the routine above
                        Select Case BaudTries
                            Case 0 : PositionCombo(COMBaudBox, "9600")
                            Case 1 : PositionCombo(COMBaudBox, "4800")
                            Case 2 : PositionCombo(COMBaudBox, "38400")
                            Case 3 : PositionCombo(COMBaudBox, "1200")
                            Case 4 : PositionCombo(COMBaudBox, "19200")
                            Case Is > 4 'try the number of data bits, otherwise give up.
                                BaudTries = 0
                                PositionCombo(COMBaudBox, "9600") 'so that next time we will start at 4800
                                DataBitTries = DataBitTries + 1
                                If COMbits.Value = 7 Then
                                    COMbits.Value = 8
                                Else
                                    COMbits.Value = 7
                                End If
                                If DataBitTries > 2 Then
                                    'no luck even at 7 and 8 bits
                                    StatusTextTop.Text = "Could not find a radio."
                                    ComState = csSTATE.IDLE
                                End If
                        End Select
                        MyCommPipe.Close()
                        MyCommPipe.ConnectPipe()
                    End If
                Else
                    Me.Cursor = Cursors.Default
                    StatusTextTop.Text = "Could not find a radio."
                    ComState = csSTATE.IDLE
                End If

            ' Command-mode home state. The UI setup and the Timer1 choice run on every pass here;
            ' Timer1 is 3 while Spectrum is visible and 20 otherwise.
            Case csSTATE.READY4COMMAND
                'Do once:
                Me.Cursor = Cursors.Default
                OnLineButton.Text = "Disconnect"
                RadioStatus.Text = "Radio: Connected and Online"
                DiscoverButton.Text = "Disconnect"
                RetrieveGroup.Enabled = True
                ConnectedInCommandMode = True
                TerminalWindow.ShellTextBackColor = Color.FromArgb(&HFF, &HFF, &H80)
                If Not MyTerminal Is Nothing Then
                    MyTerminal.ConnectedLook(True)
                End If

                'All the time:
                If Spectrum.Visible = True Then
                    Timer1.Interval = 3
                Else
                    Timer1.Interval = 20
                End If
                BandScopeButton.Enabled = True

                ' Sends the head entry as command, space, parameter and CR. It records the entry
                ' in NewComms for the reply handlers and resets Response to NothingYet. EXIT goes
                ' straight to IDLE with no reply awaited. PING is tested last, so WAIT4PINGANSWER
                ' replaces WAIT4RESPONSE.
                If CommandQueue(1).EntryInQueue = True Then
                    AdvancedLabel.Text = "Busy."
                    ClearMyComData()
                    MyCommPipe.Write(CommandQueue(1).CommandToSend & " " & CommandQueue(1).ParameterToSend & vbCr)
                    NewComms.CommandSent = CommandQueue(1).CommandToSend
                    NewComms.ParameterSent = CommandQueue(1).ParameterToSend
                    NewComms.AbortOnErr = False
                    NewComms.Response = RadioResponses.NothingYet 'So we can notice
                    StatusTextTop.Text = "Please Wait..."
                    If CommandQueue(1).CommandToSend = "EXIT" Then
                        ComState = csSTATE.IDLE
                        StatusTextTop.Text = "Exiting command mode."
                    Else
                        ComState = csSTATE.WAIT4RESPONSE
                    End If
                    'When it is ping, we assume must be in command mode:
                    If CommandQueue(1).CommandToSend = "PING" Then
                        ComState = csSTATE.WAIT4PINGANSWER
                        StatusTextTop.Text = "Sent Ping."
                    End If
                    RemovedFromQueue() 'removes and renumbers the queue (.EntryInQueue changed).
                    ComTimer = 0
                    Timer1.Interval = 10
                    ProgressBar2.Enabled = True
                    ' QueueSize.Text is read through Val, so non-numeric text counts as 0. Maximum
                    ' only grows, to the largest queue size seen, and Value is set to the
                    ' remaining count. From Maximum 5 with 40 queued, Maximum becomes 40 and the
                    ' bar falls toward 0 as entries go out.
                    If Val(QueueSize.Text) > ProgressBar2.Maximum Then 'This way the bar does not jump past 100% done
                        ProgressBar2.Maximum = Val(QueueSize.Text)
                    End If
                    ProgressBar2.Value = Val(QueueSize.Text)
                Else 'Nothing in Command Queue:
                    AdvancedLabel.Text = "Ready."
                    ClearMyComData()
                    If ComTimer > CommandModeTimeout / 2 Then
                        PutInCommandQueue("ATVR", "") 'to detemine High or Low Power, every once and a while (has no effect on mobile radio)
                    End If
                    ' An empty queue marks the end of the current operation, so its result is
                    ' reported and CurrentOperation returns to NONE; EXIT_COMMAND_MODE is left for
                    ' IDLE to clear. For a failed read, CommandCount above 10 shows the error
                    ' count, for example 25 commands with 2 errors give "With 2 errors."; fewer
                    ' commands show the read as failed.
                    Select Case CurrentOperation
                        Case Operations.READ_RADIO
                            CurrentOperation = Operations.NONE
                            ProgressBar2.Value = 0
                            ProgressBar2.Enabled = False
                            If Successful = True Then
                                StatusTextTop.Text = "Radio Read was successful."
                            Else
                                If CommandCount > 10 Then 'then display the errors unless the user selected stop... oh well.
                                    StatusTextTop.Text = "Radio Read complete. With " & CommandErrorCount.ToString & " errors."
                                Else
                                    StatusTextTop.Text = "Radio Read failed."
                                End If
                            End If
                            ProgressBar2.Maximum = 5
                            BuildFeatureTabs(CurrentRadio)
                            ClearUpdateChecks()
                        Case Operations.WRITE_RADIO
                            CurrentOperation = Operations.NONE
                            ProgressBar2.Value = 0
                            ProgressBar2.Enabled = False
                            If Successful = True Then
                                StatusTextTop.Text = "Radio write was successful."
                            Else
                                StatusTextTop.Text = "Radio write failed."
                            End If
                            ProgressBar2.Maximum = 5
                            ClearUpdateChecks()
                        ' WRITE_AND_EXIT reports like WRITE_RADIO but leaves through
                        ' GOING_TO_IDLE, which closes the pipe and rebuilds the feature tabs.
                        Case Operations.WRITE_AND_EXIT
                            ComState = csSTATE.GOING_TO_IDLE
                            CurrentOperation = Operations.NONE
                            ProgressBar2.Value = 0
                            ProgressBar2.Enabled = False
                            ProgressBar2.Maximum = 5
                            If Successful = True Then
                                StatusTextTop.Text = "Radio write was successful."
                            Else
                                StatusTextTop.Text = "Radio write failed."
                            End If
                            ClearUpdateChecks()
                        Case Operations.EXIT_COMMAND_MODE
                            ComState = csSTATE.IDLE
                            ProgressBar2.Value = 0
                            ProgressBar2.Enabled = False
                            ProgressBar2.Maximum = 5
                        Case Operations.LINK_TEST
                            CurrentOperation = Operations.NONE
                            StatusTextTop.Text = "Ready."
                            ClearUpdateChecks()
                    End Select 'CurrentOperation
                End If 'There's something in the queue
                ' A visible firmware-update window takes over. FIRMWARE_UPDATE serves no queue and
                ' holds until that window is hidden, then passes through GOING_TO_IDLE.
                If MyFirmwareUpdate.Visible = True Then
                    ComState = csSTATE.FIRMWARE_UPDATE
                End If

            ' Later checks win within a pass. An OK, GotEndRPR or error response overrides the
            ' COMMAND_WAIT timeout, and ConnectedInCommandMode being False overrides all of them.
            Case csSTATE.WAIT4RESPONSE
                If ComTimer > COMMAND_WAIT Then
                    ComState = csSTATE.NO_RESPONSE
                End If
                If NewComms.Response = RadioResponses.GotOK Then
                    ComState = csSTATE.VALID_RESPONSE
                End If
                If NewComms.Response = RadioResponses.GotEndRPR Then
                    ComState = csSTATE.VALID_RESPONSE
                End If
                If NewComms.Response = RadioResponses.GotError Then
                    ComState = csSTATE.INVALID_RESPONSE
                End If
                If ConnectedInCommandMode = False Then
                    ComState = csSTATE.GOING_TO_IDLE
                End If


            ' A ping gets COMMAND_WAIT_PING. A GotTIMEOUT response counts as valid with
            ' PingTimeOut set, so the ping finishes normally while PingResult reports no answer.
            ' "Can't Send" appears only when the local wait runs out.
            Case csSTATE.WAIT4PINGANSWER
                If ComTimer > COMMAND_WAIT_PING Then
                    ComState = csSTATE.NO_RESPONSE
                    If PingResult.Visible = True Then
                        PingResult.Text = "Can't Send"
                    End If
                End If
                If NewComms.Response = RadioResponses.GotTIMEOUT Then
                    PingTimeOut = True
                    ComState = csSTATE.VALID_RESPONSE
                    If PingResult.Visible = True Then
                        PingResult.Text = "Timed Out. No Response."
                    End If
                End If
                If NewComms.Response = RadioResponses.GotEndRPR Then
                    ComState = csSTATE.VALID_RESPONSE
                End If
                If NewComms.Response = RadioResponses.GotOK Then
                    ComState = csSTATE.VALID_RESPONSE
                End If
                If NewComms.Response = RadioResponses.GotError Then
                    ComState = csSTATE.INVALID_RESPONSE
                End If
                If ConnectedInCommandMode = False Then
                    ComState = csSTATE.GOING_TO_IDLE
                End If


            ' A rejected command sets Successful to False only when ProcessRadioErrors returns
            ' False, but CommandErrorCount always grows and the command and reply are appended to
            ' ErrorLog. The machine returns to READY4COMMAND for the next entry, or goes through
            ' GOING_TO_IDLE after ATSV or when command mode is lost.
            Case csSTATE.INVALID_RESPONSE
                If ProcessRadioErrors() = False Then
                    Successful = False
                End If
                CommandErrorCount = CommandErrorCount + 1
                ErrorLog = ErrorLog & vbCr & "Invalid Command: " & NewComms.CommandSent & vbCr & "Reply: " & NewComms.Response
                ComState = csSTATE.READY4COMMAND
                If ConnectedInCommandMode = False Or NewComms.CommandSent = "ATSV" Then ComState = csSTATE.GOING_TO_IDLE

            ' Unlike INVALID_RESPONSE, a missing reply always sets Successful to False. ComTimer
            ' is not reset, so READY4COMMAND's ATVR check still counts from the last send.
            Case csSTATE.NO_RESPONSE
                Successful = False
                RadioStatus.Text = "Radio: ?"
                StatusTextTop.Text = "Error. No response to:" & NewComms.CommandSent
                ErrorLog = ErrorLog & vbCr & "No Response to command: " & NewComms.CommandSent & vbCr & "Reply: " & NewComms.Response
                ComState = csSTATE.READY4COMMAND
                If ConnectedInCommandMode = False Or NewComms.CommandSent = "ATSV" Then
                    ComState = csSTATE.GOING_TO_IDLE
                End If

            ' ProcessRadioResponses handles the reply before the buffers are cleared. ComTimer is
            ' zeroed so the idle ATVR timer counts from this reply.
            Case csSTATE.VALID_RESPONSE
                ProcessRadioResponses()
                ComState = csSTATE.READY4COMMAND
                ComTimer = 0
                If ConnectedInCommandMode = False Or NewComms.CommandSent = "ATSV" Then
                    ComState = csSTATE.GOING_TO_IDLE
                End If
                ClearMyComData()

            Case csSTATE.FIRMWARE_UPDATE
                RadioStatus.Text = "Updating Firmware."
                StatusTextTop.Text = ""
                If MyFirmwareUpdate.Visible = False Then
                    ComState = csSTATE.GOING_TO_IDLE
                End If

            ' Setting ConnectedInCommandMode to False disables the command-mode buttons in this
            ' same call's tail. The pipe is closed if open and the feature tabs are rebuilt from
            ' CurrentRadio; IDLE's UI reset runs on the next call.
            Case csSTATE.GOING_TO_IDLE
                ClearMyComData()
                NoFactorySettings()
                ComState = csSTATE.IDLE
                ComTimer = 0
                ConnectedInCommandMode = False
                StatusTextTop.Text = "Ready..."
                If MyCommPipe.Connected Then MyCommPipe.Close()
                BuildFeatureTabs(CurrentRadio)

        End Select


        'Buttons only enabled in command mode:
        PingGroupBox.Enabled = ConnectedInCommandMode
        ReadButton.Enabled = ConnectedInCommandMode 'OK this handles download
        StoreAllBut.Enabled = ConnectedInCommandMode
        OnLineButton.Enabled = True


        ' Refreshes per-method controls on every call. For a TCP client or a COM port outside
        ' command mode, the band box is hidden and cleared and the version box is disabled. Only
        ' the COM port case also clears the serial box and drives the modem-line LEDs and DTR/RTS
        ' boxes. The TCP server case changes nothing.
        Select Case MyCommPipe.MyCommMethod

            Case CommunicationPipe.CommunicationMethod.TCPclient

                If ConnectedInCommandMode = False Then
                    BandBox.Visible = False
                    BandBox.Text = ""
                    BandLabel.Visible = False
                    VersionBox.Enabled = False

                Else
                    VersionBox.Enabled = True
                    SerialBox.Enabled = True
                End If

            Case CommunicationPipe.CommunicationMethod.COMport
                If ConnectedInCommandMode = False Then
                    SerialBox.Text = ""
                    SerialBox.Enabled = False
                    BandBox.Visible = False
                    BandBox.Text = ""
                    BandLabel.Visible = False
                    VersionBox.Enabled = False
                Else
                    VersionBox.Enabled = True
                    SerialBox.Enabled = True
                End If
                ' While the port is open, the LEDs show CD, CTS and DSR as green for on and red
                ' for off, and the checkboxes mirror DTR and RTS. Once closed, received data is
                ' cleared and the button offers Connect.
                If MyCommPipe.Connected Then
                    SetLabelLEDStatus(TB_IO_CD, MyCommPipe.CdHolding)
                    SetLabelLEDStatus(TB_IO_CTS, MyCommPipe.CTSHolding)
                    SetLabelLEDStatus(TB_IO_DSR, MyCommPipe.DsrHolding)
                    CB_DTROn.Checked = MyCommPipe.DtrEnable
                    CB_RTSOn.Checked = MyCommPipe.RtsEnable
                Else
                    ClearMyComData()
                    OnLineButton.Text = "Connect"
                End If
                ' SetLabelLedEnable runs after SetLabelLEDStatus, so a closed port leaves all
                ' three LEDs gray while an open one keeps the status colors just set.
                SetLabelLedEnable(TB_IO_CD, MyCommPipe.Connected)
                SetLabelLedEnable(TB_IO_CTS, MyCommPipe.Connected)
                SetLabelLedEnable(TB_IO_DSR, MyCommPipe.Connected)
                CB_DTROn.Enabled = MyCommPipe.Connected
                CB_RTSOn.Enabled = MyCommPipe.Connected

            Case CommunicationPipe.CommunicationMethod.TCPserver


        End Select

        Dim NewBytes As Integer = 0
        ' Only a connected pipe is read. ProcessNewData gets the bytes only when NewBytes is above
        ' zero after GetComDataStream, and DoOutput runs on every connected pass whether or not
        ' data arrived.
        If MyCommPipe.Connected Then
            Dim NewData As Byte() = MyCommPipe.GetComDataStream(NewBytes)
            If NewBytes > 0 Then ProcessNewData(NewData)
            MyCommPipe.DoOutput() 'commands outside are fed in 1 byte at a time so that serial radios can keep up.
        End If

        'Update buttons/checkmarks should be cleared when we do an update (write radio).
        ClearUpdates.Enabled = Update1.Checked Or Update2.Checked Or Update3.Checked Or Update4.Checked Or Update5.Checked Or Update6.Checked Or Update7.Checked Or Update8.Checked Or Update9.Checked Or Update10.Checked Or UpdatePL1.Checked

    End Sub

    ''' <summary>
    ''' Paints a label as an LED: lime green with black text for on, red with white text for off.
    ''' Any exception from the label is swallowed.
    ''' </summary>
    Private Sub SetLabelLEDStatus(ByRef Label As Label, ByVal TurnOn As Boolean)
        Try
            If TurnOn = True Then
                Label.BackColor = Color.LimeGreen
                Label.ForeColor = Color.Black
            Else 'False
                Label.BackColor = Color.Red
                Label.ForeColor = Color.White
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Only the disabled case paints the label, gray with white text. When enabled, the colors set
    ''' by SetLabelLEDStatus stay in place.
    ''' </summary>
    Private Sub SetLabelLedEnable(ByRef Label As Label, ByVal Enable As Boolean)

        If Enable = True Then
        Else 'Not Enabled
            Label.BackColor = Color.Gray
            Label.ForeColor = Color.White
        End If


    End Sub

    Private Sub MaxPacketLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Copies the chosen Setting's Value into CurrentRadio.LEDmodes and ticks Update4, one of the
    ''' boxes that enable ClearUpdates. A SelectedValue of Nothing skips the copy but still ticks
    ''' Update4. A value that is not a Setting makes CType throw, which is swallowed before Update4
    ''' is ticked.
    ''' </summary>
    Private Sub LEDcombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LEDcombo.SelectedIndexChanged
        Try
            Dim SettingFromCombo As Setting = CType(LEDcombo.SelectedValue, Setting)
            If SettingFromCombo Is Nothing = False Then
                CurrentRadio.LEDmodes.Value = SettingFromCombo.Value
            End If
            Update4.Checked = True
        Catch ex As Exception
        End Try


    End Sub

    Private Sub Label20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' A change in the sleep-mode list only ticks Update4; no value is copied here.
    ''' </summary>
    Private Sub SleepModeListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SleepModeListBox.SelectedIndexChanged
        Try

            Update4.Checked = True
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Stores the selected node's index in CurrentChannelNodeClicked and, when the node has a
    ''' parent, the parent's index in CurrentChannelBranchClicked. A top-level node keeps the branch
    ''' value from the previous selection. A missing SelectedNode throws and is swallowed, leaving
    ''' both values unchanged.
    ''' </summary>
    Private Sub FreqTree_AfterSelect_1(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles FreqTree.AfterSelect

        Try
            Dim SendingTreeView As System.Windows.Forms.TreeView = CType(sender, TreeView)
            If SendingTreeView Is Nothing = False Then
                Dim NodeClicked As Integer = SendingTreeView.SelectedNode.Index
                If NodeClicked >= 0 Then
                    CurrentChannelNodeClicked = NodeClicked
                    If SendingTreeView.SelectedNode.Parent Is Nothing = False Then
                        CurrentChannelBranchClicked = SendingTreeView.SelectedNode.Parent.Index
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub FreqTree_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FreqTree.KeyDown

    End Sub


End Class
