Imports System.IO.Ports
Imports System.Threading

Partial Public Class Manager
    Inherits Form
    Private WithEvents TCPportNumBox As System.Windows.Forms.NumericUpDown
    Private WithEvents TCPhostIP As TextBox
    Private WithEvents TCPServerIP As System.Windows.Forms.ComboBox


    Private Sub ManagerClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The config is saved before the pipe shuts down; any exception is swallowed so
            ' closing the form never fails.
            Call SaveConfig(ManagerConfigFile)  'Save any changes to the default INI file

            MyCommPipe.Shutdown()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Manager_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub

    Private Sub Manager_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Escape clears both the embedded and the separate terminal, but only while connected with
        ' the factory box shown.
        If MyCommPipe.Connected And FactoryBox.Visible Then
            Select Case e.KeyChar
                Case Chr(27)
                    TerminalWindow.Clear()
                    MyTerminal.Clear()
                    e.Handled = True
            End Select
        End If

    End Sub

    Private Sub Manager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Radio Manager" + Me.ProductVersion

        Try
            MyCommPipe = New CommunicationPipe
            MyFirmwareUpdate = New FirmwareUpdate

            ' The terminal form is created once and kept hidden until needed.
            If MyTerminal Is Nothing Then
                MyTerminal = New TerminalForm()
            End If
            MyTerminal.Hide()
        Catch ex As Exception

        End Try

        Try
            UpdateFirmwareToolStripMenuItem.Visible = True
            FactoryBox.Visible = False
            ConfigFileText.Text = "None"

            'Put all the tooltips in an array
            Call LoadToolTips()

            HorizontalScroll.Enabled = True
            AutoScroll = True
            HorizontalScroll.Visible = True

            'This section assigns icons to the feature tree
            Dim FreqTreeImages As New ImageList
            FreqTreeImages.Images.Add(IMG_CH, My.Resources.ch)
            FreqTreeImages.Images.Add(IMG_RX, My.Resources.rx)
            FreqTreeImages.Images.Add(IMG_TX, My.Resources.tx)
            FreqTreeImages.Images.Add(IMG_WIDE, My.Resources.wide)
            FreqTreeImages.Images.Add(IMG_NARROW, My.Resources.narrow)
            FreqTreeImages.Images.Add(IMG_BANDWIDTH, My.Resources.bandwidth)
            FreqTree.ImageList = FreqTreeImages

            AutoDetect.Checked = False
            ' Defaults only; LoadConfig below can replace them.
            ManagerIOport = "COM1"
            MyCommPipe.COMbaud = 9600

            AutoDetect.Checked = False
            Interaction.SelectTab(0)
            ' Minimum and Maximum are set before Value, since a Value outside the current range
            ' throws.
            COMbits.Minimum = 7
            COMbits.Maximum = 8
            COMbits.Value = 8

            Call InitializeRadioList()

            'Populate the list of radios from the Radios Collection
            ModelNumBox.Items.Clear()
            ' Models with no ModelNumber are skipped, so an index in ModelNumBox need not match
            ' the same index in MyRadios.
            For Each Mod1 As TornetoModel In MyRadios
                If Mod1.ModelNumber Is Nothing = False Then
                    ModelNumBox.Items.Add(Mod1.ModelNumber.Value)
                End If
            Next
            ' This throws when no model has a number; the outer Catch then skips everything below,
            ' including the log paths and config loading.
            ModelNumBox.SelectedIndex = 0

            'Build all the tabs, including their options descriptions and options
            Call BuildFeatureTabs(CurrentRadio)

            'Set some valid parameters for the Test Mode
            Call UpdateTestSettings()
            TestChannel.Value = 1


            Call SetupFactoryObjects()
            Call NoFactorySettings()

            'Create a list of available com ports
            Call Global.WindowsApplication1.Communications.LoadComPortBox(ComPortList, maxCOMPORTS)

            'Establish a file for datalogging and a place to save config files
            Try
                ' These paths start from USERPROFILE plus "\My Documents\", while the directory
                ' created below comes from the MyDocuments special folder; the config file lands
                ' in that directory only when both resolve to the same place.
                LogFilePath = Environ("USERPROFILE") + "\My Documents\" + CompanyName + "\"

                ' Day of year is not zero-padded, so day 5 gives "RMlog_<year>_5.txt"; a new file
                ' name starts each day.
                LogFileName = "RMlog_" & Now.Year & "_" & Now.DayOfYear & ".txt"
                ManagerConfigFile = Environ("USERPROFILE") + "\My Documents\" + CompanyName + "\" + Application.ProductName + "\manager.ini"

                ManagerDataDir = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & CompanyName & "\" & Application.ProductName & "\"
                LastStoreDirectory = ""
            Catch ex As Exception
            End Try


            'Before trying to save a file, check to see if the directory exists
            If My.Computer.FileSystem.DirectoryExists(ManagerDataDir) = False Then
                ' CreateDirectory also creates any missing parent folders.
                My.Computer.FileSystem.CreateDirectory(ManagerDataDir)
            End If

            'If the config file exists, read it
            If My.Computer.FileSystem.FileExists(ManagerConfigFile) Then
                Call LoadConfig(ManagerConfigFile)
            Else
                'No config file exists.  Offer to build one now
                If MsgBox("Missing configuration file:" & ManagerConfigFile & "   OK to rebuild it?", vbYesNo) = MsgBoxResult.Yes Then
                    Call InitConfigWindows(ModelNumBox.SelectedIndex)
                    CurrentRadio = GetRadioModel("RV-M7") 'Set the current radio to RV-M7 as a default
                    Call SaveConfig(ManagerConfigFile)
                End If
            End If

            If CurrentRadio Is Nothing Then
                CurrentRadio = GetRadioModel("RV-M7")
            End If
            Me.Text = MyCompanyName + " Radio Manager " & Strings.Left(Me.ProductVersion.ToString, 3)

        Catch ex As Exception

        End Try

        ' A separate Try, so the tabs are rebuilt and the timer still starts when the block above
        ' failed.
        Try
            Call BuildFeatureTabs(CurrentRadio)
            Call ClearUpdateChecks()

            If ManagerIOport Is Nothing = True Then
                ManagerIOport = "COM1"
            End If

            ' A negative result means the saved port is not listed, and the first listed port is
            ' used instead. With no ports listed, ManagerIOport keeps its value.
            If PositionCombo(ComPortList, ManagerIOport) < 0 And ComPortList.Items.Count > 0 Then
                ComPortList.SelectedIndex = 0
                ManagerIOport = ComPortList.SelectedItem
            End If

            If MyCommPipe.COMbaud = 0 Then
                MyCommPipe.COMbaud = 9600
            End If

            ' If the saved rate is not in the list, the box is positioned on 9600 instead.
            If PositionCombo(COMBaudBox, MyCommPipe.COMbaud.ToString) < 0 Then
                Call PositionCombo(COMBaudBox, "9600")
            End If

            ' ComTimer restarts from zero just before the timer begins counting.
            ComTimer = 0

            Timer1.Start()          'Start the timer that handles all background events
            DiscoverButton.Focus()
        Catch ex As Exception

        End Try

    End Sub

    Public Function App_Path() As String

        'This function returns the directory the application runs from.
        App_Path = System.AppDomain.CurrentDomain.BaseDirectory

    End Function

    Private Sub FreqTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Dim indx As Integer
        Dim level As Integer
        indx = e.Node.Index
        level = e.Node.Level

        If level = 0 Then
            FreqTree.LabelEdit = False
        Else
            FreqTree.LabelEdit = True
        End If

        If e.Node.Index = 1 Then
        End If
    End Sub

    Private Sub BasicBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    Private Sub FileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.Click

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub SerialBaudLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SerialBaudLabel.Click

    End Sub

    Private Sub SaveConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call SaveConfig(ManagerConfigFile)
    End Sub

    Public Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Static Count As Integer = 0

        ' Interval is in milliseconds, so each tick adds Interval/1000 seconds to ComTimer.
        ComTimer += Timer1.Interval / 1000

        TimeLabel.Text = Now.TimeOfDay.Hours.ToString("00") & ":" & Now.TimeOfDay.Minutes.ToString("00") & ":" & Now.TimeOfDay.Seconds.ToString("00")

        If ProgramOperation = viewMODES.EXPERT Then
            Me.Text = "Radio Manager  " & Me.ProductVersion & "   (Expert mode)"
        Else
            Me.Text = "Radio Manager  " & Me.ProductVersion
        End If

        ' All serial progress is driven from this UI timer, so stopping Timer1 stalls the state
        ' machine.
        Call RunCommStateMachine()

        'In this section decide when the Clear and Write buttons should be enabled
        ClearUpdates.Enabled = Update1.Checked Or Update2.Checked Or Update3.Checked Or Update4.Checked Or Update5.Checked Or Update6.Checked Or _
                                   Update7.Checked Or Update8.Checked Or Update9.Checked Or Update10.Checked Or UpdatePL1.Checked

        WriteButton.Enabled = ClearUpdates.Enabled And MyCommPipe.Connected
        Count += 1

        If Count > 4 Then
            Count = 0
        End If
    End Sub


    Private Sub DiscoverButton_Click(sender As Object, e As EventArgs) Handles DiscoverButton.Click

        Try
            If MyFirmwareUpdate.Visible = True Then
                If MyFirmwareUpdate Is Nothing = False Then
                    ' While an upload runs the click is ignored, so discovery cannot start during
                    ' an upload.
                    If MyFirmwareUpdate.UploadInProgress = False Then
                        MyFirmwareUpdate.Hide()
                        MyFirmwareUpdate.Visible = False
                    Else
                        Exit Sub
                    End If
                End If

            End If

            ' The button toggles: from IDLE it starts a connection, and from any other state it
            ' asks the state machine to go idle.
            If ComState = csSTATE.IDLE Then

                DiscoverButton.Text = "Stop Searching"

                TerminalWindow.Clear()

                ComState = csSTATE.OPEN_CONNECTION

                ' The queue is flushed so commands from an earlier session are not sent.
                Call FlushQueue()
                CurrentOperation = OPERATIONS.LINK_TEST
            Else
                DiscoverButton.Text = "Discover Radio"
                TerminalWindow.Clear()

                Call FlushQueue()
                'Alert the esentials routine that the Terminal window has been reset
                ComState = csSTATE.GOING_TO_IDLE
                StatusTextTop.Text = "Off-Line"

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub COMBaudBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles COMBaudBox.Click

    End Sub

    Private Sub COMBaudBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles COMBaudBox.MouseClick

    End Sub

    Private Sub COMBaudBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles COMBaudBox.MouseDown

    End Sub

    Private Sub COMBaudBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            MyCommPipe.COMbaud = StringToInt(COMBaudBox.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TerminalWindow_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TerminalWindow.KeyDown
        ' Ctrl combinations pass through to the control. Setting Handled in KeyDown does not
        ' suppress KeyPress, so characters still reach the handler below.
        If e.Control = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub TerminalWindow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TerminalWindow.KeyPress
        Dim a As Char

        Try
            a = e.KeyChar

            ' While disconnected, keys are left unhandled and nothing is written.
            If MyCommPipe.Connected Then
                Select Case e.KeyChar
                    ' Escape clears only the local window and is not sent to the radio.
                    Case Chr(27)
                        TerminalWindow.Clear()
                        Exit Sub
                End Select

                ' Both branches write the character unchanged; a carriage return goes out without
                ' a line feed.
                If a = ControlChars.Cr Then
                    MyCommPipe.Write(a)
                Else
                    MyCommPipe.Write(a)
                End If
                e.Handled = True

            End If
        Catch ex As Exception

        End Try


    End Sub

    Private Sub SendString(ByRef s As String)

        ' Nothing is written, and no error is raised, while disconnected.
        If MyCommPipe.Connected Then
            MyCommPipe.Write(s)
        End If


    End Sub

    ''' <summary>
    ''' Returns True only for BAND and OPTIONS. The command is upper-cased first, so the match
    ''' ignores case.
    ''' </summary>
    Public Function ProcessRadioErrors() As Boolean


        'In this function, process the contents of the CommandSent variable to see if the radio has any pre-command errors.
        '  Note:  Some answer lines may be continuation lines from the previous command.
        'This function should be called continuously as an event or command specific function is pending.

        Dim CurrentCmd As String
        Dim LastLine As String      'Points to the most recent response line

        Dim ErrorSubAddress As Boolean

        CurrentCmd = UCase(NewComms.CommandSent)

        ' With a single response line LastLine stays empty; the last line is taken only from two
        ' lines on.
        If NewComms.TotalLines > 1 Then
            LastLine = Lines(NewComms.TotalLines - 1)
        Else
            LastLine = ""
        End If

        ErrorSubAddress = False
        Select Case CurrentCmd
            Case "BAND"
                'b RR     Channel No.
                'Response:  BR RR THHH.HHHMHH RIINN.NNNVII.III
                ErrorSubAddress = True

            Case "OPTIONS"
                ErrorSubAddress = True

            Case Else
                ErrorSubAddress = False

        End Select
        Return ErrorSubAddress
    End Function


    Public Sub ProcessRadioResponses()

        'In this function, process the contents of the CommandSent variable to see if the radio actually responded.
        '  Note:  Some answer lines may be continuation lines from the previous command.
        'This function should be called continuously as an event or command specific function is pending.
        Dim CurrentCmd As String
        Dim LastLine As String      'Points to the most recent response line
        Dim ErrorSubAddress As Boolean

        CurrentCmd = UCase(NewComms.CommandSent)

        If NewComms.TotalLines > 1 Then
            ErrorSubAddress = True
            LastLine = Lines(NewComms.TotalLines - 1)
        Else
            ErrorSubAddress = False
            LastLine = ""
        End If

        'Do the error sub-address checks here
        Select Case CurrentCmd
            ' ATCN, ATSV and EXIT all leave command mode.
            Case "ATCN"     'Disconnect
                ConnectedInCommandMode = False
                ErrorSubAddress = False

            Case "ATSV"     'Save all
                ConnectedInCommandMode = False
                ErrorSubAddress = False

            Case "EXIT"  'Exit terminal mode
                ConnectedInCommandMode = False
                ErrorSubAddress = False

            Case "+++"  'Enter the command mode
                Dim MatchLine As String

                'Search the lines for the model number
                MatchLine = ""

                Dim i As Integer = 0
                ' MatchLine.Count is its character count, so the scan stops at the first line for
                ' which FindAmodel returns text.
                Do While i < NewComms.TotalLines And MatchLine.Count = 0
                    MatchLine = FindAmodel(Lines(i))
                    i += 1
                Loop

                Try
                    CurrentRadio = GetRadioModel(MatchLine)

                    If CurrentRadio Is Nothing = True Then
                    Else
                        Call BuildFeatureTabs(CurrentRadio)

                    End If
                Catch ex As Exception

                End Try

                ' FindStringExact ignores case and returns -1 when no line named a model, which
                ' clears the selection; ProcessACommand below then receives that -1.
                Me.ModelNumBox.SelectedIndex = Me.ModelNumBox.FindStringExact(MatchLine)
        End Select

        'Check for commands sent with subaddress parameters
        If Len(NewComms.ParameterSent) > 0 And NewComms.GotRPR = False Then
            ErrorSubAddress = False     'If not true, then the end of the command response has been received
        Else

            'END of NO PARAMETER command checks

            Try
                ' The model index is read after the "+++" branch has updated the selection, so a
                ' newly detected model is the one used here.
                ProcessACommand(Me.ModelNumBox.SelectedIndex, CurrentCmd, LastLine)
            Catch ex As Exception
            End Try
        End If

    End Sub


End Class
