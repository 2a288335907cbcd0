' Uploads a firmware image to a radio over the shared communication pipe, using a state machine
' that a timer advances one step per tick. Button handlers only set flags or the starting state:
' Send moves IDLE to STARTBOOTLOAD, Stop sets CancelUpload, and closing the form hides it and
' jumps to GOTO_IDLE. The tick resets the radio, wakes its bootloader, switches the serial line to
' boot settings, hands the loaded bytes to an Xmodem sender, and then polls that sender until it
' finishes. A file must first be picked and read, because Send does nothing unless ByteCount is
' above zero.
Imports System.ComponentModel
Imports System.Collections.Concurrent
Imports System.Xml.Serialization


Public Class FirmwareUpdate
    ''' <summary>
    ''' Values count up from 0 in declaration order, which matches the numbers in the comments
    ''' below. The tick shows the current name in BootStateText.
    ''' </summary>
    Enum BootStates
        IDLE                '0 Do nothing.  Do not attempt to "check" for radio.  Allow user to test radio normally
        STARTBOOTLOAD       '1 Starts the process and changes to START_RESETRADIO
        START_RESETRADIO    '2 Clears line and jumps to RESETRADIO
        RESETRADIO          '3 Resets the radio and jumps to WAKEBOOTLOADER
        WAKEBOOTLOADER      '4 Sends wakup approx every 100ms until heard back
        PUTINCOMMANDMODE    '5 Sends GoToFirmware to kick radio into command mode
        WAITCOMMANDMODE     '6 Waits for Command Mode.  Looks for command prompt ">"
        HEARDBOOTLOADER     '7 Heard from the radio in bootmode.  Stays here until all init stuff is done.
        STARTSENDING        '8 Begins the actual transfer of the Binary file
        SENDINGFILE         '9 Sending the file to the radio
        DONESENDING         '10 Finished.  Any error conditions stop the transfer
        FAILEDWAKUP         '11 Stays here until Cancelled
        BOOTCANCELLED       '12 Cancelled.  Cancels back to Idle
        GOTO_IDLE           '13 Cancelled, go back to idle
    End Enum

    Friend Shared DirectoryName As String = ""
    Friend MAXFILEBYTES As Integer
    Friend FileNameToLoad As String
    Friend FirmExtension As String
    ''' <summary>
    ''' BinaryData holds the whole file as read from disk. ByteCount is the length passed to the
    ''' sender and stays 0 until a read succeeds.
    ''' </summary>
    Friend BinaryData() As Byte
    Friend ByteCount As Integer
    Friend TargetBootMethod As BOOTLOADERS
    Friend TargetFirmwareVer As String
    Friend BytesTransferred As Integer
    Friend CancelUpload As Boolean
    Friend MyXmodem As Xmodem
    ''' <summary>
    ''' Button and close handlers write this field and the tick advances it, so each handler only
    ''' chooses where the next tick begins.
    ''' </summary>
    Friend BootloaderState As BootStates
    ''' <summary>
    ''' Nothing in this class sets this to True. The tick only clears it at STARTBOOTLOAD and then
    ''' waits for it in WAKEBOOTLOADER.
    ''' </summary>
    Friend HearTheBootloader As Boolean
    Friend UploadInProgress As Boolean

    'Needed to store old baud info to put the line back to where it was
    Friend OperationalBaud As Integer
    ''' <summary>
    ''' These fields are only read in this class, by ConfigureCommSettings(False), which copies them
    ''' back onto the pipe when a transfer ends.
    ''' </summary>
    Friend Operationalbits As Integer
    Friend Operationalstop As Integer
    Friend OperationalParity As String

    Public Sub New()
        InitializeComponent()
        ' The timer starts with the form and runs for the form's whole life. It sits in IDLE until
        ' Send sets STARTBOOTLOAD.
        MyXmodem = New Xmodem
        AddHandler Timer1.Tick, AddressOf Timer1_Tick
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' BootTimer is restarted at each stage that has a timeout. NextWake is the elapsed-millisecond
    ''' mark at which the next wake CR is due.
    ''' </summary>
    Private BootTimer As New Stopwatch
    Private NextWake As Long

    ''' <summary>
    ''' Runs the BootStates machine, one step a tick. The radio is told ATRESET at its operating
    ''' speed, then woken with a CR every 100 ms at boot speed until it prints a line holding
    ''' "Bootload" or "RVBL>" (HearTheBootloader), then sent FW, which its bootloader answers with
    ''' a "&gt;" prompt before it starts the XMODEM receive. Stop or closing the form cancels, and
    ''' every way out puts the line back to its operating settings.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' A cancel overrides every active state, including FAILEDWAKUP, which has no other way
            ' out. IDLE and GOTO_IDLE are left alone, so a cancel cannot restart a shutdown that
            ' is already under way.
            If CancelUpload And BootloaderState <> BootStates.IDLE And BootloaderState <> BootStates.GOTO_IDLE Then BootloaderState = BootStates.BOOTCANCELLED
            BootStateText.Text = BootloaderState.ToString
            Select Case BootloaderState
                Case BootStates.STARTBOOTLOAD
                    UploadInProgress = True
                    HearTheBootloader = False
                    ' The Xmodem sender writes only through these delegates, so it shares the same
                    ' pipe that the reset and wake commands use.
                    MyXmodem.ChWriteFunction = AddressOf Manager.MyCommPipe.Write
                    MyXmodem.StrWriteFunction = AddressOf Manager.MyCommPipe.Write
                    MyXmodem.ByteWriteFunction = AddressOf Manager.MyCommPipe.WriteByte
                    MyXmodem.ByteArrayWriteFunction = AddressOf Manager.MyCommPipe.WriteByteArray
                    ' With SkipInitBox checked, the reset, wake and speed switch are skipped, and
                    ' the file is sent at whatever settings the line already has.
                    If SkipInitBox.Checked Then BootloaderState = BootStates.STARTSENDING Else BootloaderState = BootStates.START_RESETRADIO
                Case BootStates.START_RESETRADIO
                    ' Stale input is cleared before the reset, so later checks for the
                    ' bootloader's reply see only bytes that arrive after ATRESET.
                    ClearMyComData()
                    MyXmodem.DiscardInBuffer()
                    BootloaderState = BootStates.RESETRADIO
                Case BootStates.RESETRADIO
                    Manager.MyCommPipe.Write("ATRESET" & vbCr)
                    ' The switch to boot speed comes after the ATRESET write. Switching first
                    ' would send the reset at 38400 rather than at the speed the radio is using.
                    ConfigureCommSettings(True)
                    BootTimer.Restart()
                    NextWake = 0
                    BootloaderState = BootStates.WAKEBOOTLOADER
                Case BootStates.WAKEBOOTLOADER
                    If HearTheBootloader Then
                        BootloaderState = BootStates.PUTINCOMMANDMODE
                    ElseIf BootTimer.ElapsedMilliseconds > 10000 Then
                        BootloaderState = BootStates.FAILEDWAKUP
                    ElseIf BootTimer.ElapsedMilliseconds >= NextWake Then
                        Manager.MyCommPipe.Write(vbCr)
                        NextWake += 100
                    End If
                Case BootStates.PUTINCOMMANDMODE
                    ' The buffer is cleared before FW is sent, so a ">" that arrived earlier, such
                    ' as from the wake prompt, cannot satisfy the check in WAITCOMMANDMODE.
                    MyXmodem.DiscardInBuffer()
                    Manager.MyCommPipe.Write("FW" & vbCr)
                    BootTimer.Restart()
                    BootloaderState = BootStates.WAITCOMMANDMODE
                Case BootStates.WAITCOMMANDMODE
                    ' The byte test compares against code 62 for ">". The 5000 ms window below is
                    ' counted from the restart in PUTINCOMMANDMODE.
                    If MyXmodem.BytesIn.Contains(AscW(">"c)) Then
                        BootloaderState = BootStates.HEARDBOOTLOADER
                    ElseIf BootTimer.ElapsedMilliseconds > 5000 Then
                        BootloaderState = BootStates.FAILEDWAKUP
                    End If
                Case BootStates.HEARDBOOTLOADER
                    ' The prompt bytes are dropped so the Xmodem sender starts with an empty input
                    ' buffer.
                    MyXmodem.DiscardInBuffer()
                    BootloaderState = BootStates.STARTSENDING
                Case BootStates.STARTSENDING
                    ' SendBytes starts the transfer, and the sender then works on its own. From
                    ' here the tick only polls TransferInProgress.
                    MyXmodem.SendBytes(BinaryData, ByteCount, MyXmodem.ChWriteFunction, MyXmodem.StrWriteFunction)
                    BootloaderState = BootStates.SENDINGFILE
                Case BootStates.SENDINGFILE
                    UpdateStatusInfo()
                    If Not MyXmodem.TransferInProgress Then BootloaderState = BootStates.DONESENDING
                Case BootStates.DONESENDING
                    ' One more refresh shows the final counts, because SENDINGFILE stops
                    ' refreshing as soon as the transfer ends.
                    UpdateStatusInfo()
                    BootloaderState = BootStates.GOTO_IDLE
                ' No state change happens here. The message stays until Stop triggers the cancel
                ' at the top of the tick or the form closes.
                Case BootStates.FAILEDWAKUP
                    TransferStatusText.Text = "The radio's bootloader did not answer."
                Case BootStates.BOOTCANCELLED
                    MyXmodem.CancelTransfer = True
                    TransferStatusText.Text = "Cancelled."
                    BootloaderState = BootStates.GOTO_IDLE
                Case BootStates.GOTO_IDLE
                    ' Every finish, cancel and close comes through here, so this is the single
                    ' place where the line is restored and the flags are cleared.
                    ConfigureCommSettings(False)
                    UploadInProgress = False
                    CancelUpload = False
                    BootloaderState = BootStates.IDLE
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the Xmodem counters and text onto the form. Once the sender reports no transfer in
    ''' progress, it hides the bar and stops the sender's thread.
    ''' </summary>
    Friend Function UpdateStatusInfo() As Boolean
        Try
            BytesSentBox.Text = MyXmodem.TotalBytesOut
            StateBox.Text = MyXmodem.ProtocolText
            BlockErrBox.Text = MyXmodem.TotalBlockErrors.ToString
            BlockCountBox.Text = MyXmodem.TotalBlocksSent.ToString
            TransferStatusText.Text = MyXmodem.StatusText
            ' For example, a 65536-byte file shows as "65536(bytes)".
            FileSizeTxt.Text = ByteCount.ToString & "(bytes)"
            ' If PercentDone is outside the bar's Minimum..Maximum (0..100 by default), this
            ' assignment throws. The catch then skips the visibility and StopThread steps below.
            ProgressBar1.Value = MyXmodem.PercentDone

            If MyXmodem.TransferInProgress Then
                ProgressBar1.Visible = True
            Else
                ProgressBar1.Visible = False
                MyXmodem.StopThread()
            End If

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Closing only hides the form and cancels the close, so this instance, its Xmodem sender and
    ''' its timer live on for the next use. Jumping straight to GOTO_IDLE skips BOOTCANCELLED, so
    ''' MyXmodem.CancelTransfer is not set on this path.
    ''' </summary>
    Private Sub FirmwareUpdate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.Hide()
            BootloaderState = BootStates.GOTO_IDLE
            e.Cancel = True
        Catch ex As Exception

        End Try

    End Sub

    Private Sub FirmwareUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FileNameToLoad = ""
            CancelUpload = False
        Catch ex As Exception

        End Try
    End Sub

    Sub InitializeForms()
        Try
            OpenFileDialog1.DefaultExt = ".txt"
            ' Zeroing ByteCount makes Send ignore clicks until a file has been read again.
            ByteCount = 0
            OpenFileDialog1.Filter = "Radio Firmware files (*." & FirmExtension & ")| *." & FirmExtension
            OpenFileDialog1.Title = "Select File to Update Firmware"
            CurrentRev.Text = TargetFirmwareVer
            BootloadTypeBox.Text = TargetBootMethod.ToString
            FileNameBox.Text = FileNameToLoad
            ' StateCounter is reset here, before the form is used.
            MyXmodem.StateCounter = 0
            CancelUpload = False
        Catch ex As Exception

        End Try
    End Sub

    Sub ReadBinFromFile()
        Try
            'Read the file
            If FileNameToLoad.Count > 1 Then
                FileNameBox.Text = FileNameToLoad
                GetBinaryFile(FileNameToLoad)
            Else
                ByteCount = 0
                FileNameBox.Text = ""
            End If
        Catch ex As Exception

        End Try
    End Sub

    Sub GetBinaryFile(ByVal fname As String)
        Try
            ' ByteCount is zeroed before the read, so a failed read leaves Send disabled even
            ' though BinaryData still holds the earlier array.
            ByteCount = 0
            BinaryData = My.Computer.FileSystem.ReadAllBytes(fname)
            ByteCount = BinaryData.Count
        Catch ex As Exception
            MsgBox("Error. Could not read firmware file " & fname)
        End Try

    End Sub

    Sub GetFileName()
        Try
            Dim fsel As Boolean = False

            ' DirectoryName is Shared, so the last folder used is remembered across every instance
            ' of this form.
            If String.IsNullOrEmpty(DirectoryName) Or Not IO.Directory.Exists(DirectoryName) Then
                ' set to desktop default
                DirectoryName = Environment.GetFolderPath(Environment.SpecialFolder.Desktop).ToString
            End If

            ' Answering No to the model warning shows the dialog again. Cancel, in the dialog or the
            ' warning, clears the name and leaves the loop.
            While fsel = False
                OpenFileDialog1.InitialDirectory = DirectoryName
                OpenFileDialog1.FileName = ""
                OpenFileDialog1.DefaultExt = FirmExtension
                OpenFileDialog1.Filter = "Product Firmware (bin)|*.bin| All Files (*.*)|*.*"
                If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then
                    FileNameToLoad = ""
                    Exit Sub
                End If
                FileNameToLoad = OpenFileDialog1.FileName
                If Not String.IsNullOrEmpty(OpenFileDialog1.FileName) Then
                    DirectoryName = System.IO.Path.GetDirectoryName(OpenFileDialog1.FileName)
                End If

                If CurrentRadio.FirmwareFile.Count > 0 Then
                    ' This is a plain substring test on the full path. A file passes when the
                    ' radio's FirmwareFile text appears anywhere in the path, including in a
                    ' folder name. An empty FirmwareFile skips the check entirely.
                    If FileNameToLoad.Contains(CurrentRadio.FirmwareFile) Then
                        'good
                        fsel = True
                    Else
                        Select Case MsgBox("This file appears to be for a different model radio. Do you wish to proceed?", MsgBoxStyle.YesNoCancel)
                            Case MsgBoxResult.Yes
                                fsel = True
                            Case MsgBoxResult.Cancel
                                FileNameToLoad = ""
                                Exit Sub
                        End Select
                    End If
                Else
                    fsel = True
                End If
            End While
        Catch ex As Exception

        End Try
    End Sub

    Sub UpdateFormInformation()
        Try
            BootloadTypeBox.Text = TargetBootMethod.ToString
            FileNameBox.Text = FileNameToLoad
        Catch ex As Exception

        End Try
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        Try
            ' This sets the name as soon as the user confirms. GetFileName then reads the same
            ' property again after ShowDialog returns.
            FileNameToLoad = OpenFileDialog1.FileName
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CurrentRev_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurrentRev.TextChanged

    End Sub

    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        Try
            ' CancelUpload steers the state machine, while the two Xmodem writes stop the sender
            ' at once instead of waiting for the next tick.
            CancelUpload = True
            MyXmodem.CancelTransfer = True
            MyXmodem.TransferTimer.Enabled = False
        Catch ex As Exception

        End Try

    End Sub

    Private Sub SendFirmwareButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendFirmwareButton.Click
        Try
            ' A click is refused while a transfer runs. It also does nothing when no file is
            ' loaded or when the machine is not in IDLE.
            If MyXmodem.TransferInProgress Then
                MsgBox("Wait.  Transfer is already in progress.")
                Exit Sub
            End If
            If ByteCount > 0 Then
                If BootloaderState = BootStates.IDLE Then
                    BootloaderState = BootStates.STARTBOOTLOAD
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ChangeFileButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeFileButton.Click
        Try
            ' The order matters: choose the name, show it, then read the bytes. A cancel leaves
            ' the name empty, so the read clears ByteCount.
            GetFileName()
            UpdateFormInformation()
            ReadBinFromFile()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BlockCountLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlockCountLabel.Click

    End Sub

    Sub ConfigureCommSettings(ByVal BootSpeed As Boolean)

        Try
            ' Only the BOOT_2012 method on a COM port changes the line. For any other method or
            ' pipe type, the settings are left as they are.
            Select Case TargetBootMethod
                Case BOOTLOADERS.BOOT_2012
                    If Manager.MyCommPipe.MyCommMethod = CommunicationPipe.CommunicationMethod.COMport Then
                        If BootSpeed = False Then
                            'Using Operating Speed
                            If Manager.MyCommPipe.COMbaud <> OperationalBaud Or Manager.MyCommPipe.COMbits <> Operationalbits Or _
                                Manager.MyCommPipe.COMstop <> Operationalstop Or Manager.MyCommPipe.COMparity <> OperationalParity Then
                                'reset to operational setting
                                Manager.MyCommPipe.Close()
                                Manager.MyCommPipe.COMbaud = OperationalBaud
                                Manager.MyCommPipe.COMbits = Operationalbits
                                Manager.MyCommPipe.COMstop = Operationalstop
                                Manager.MyCommPipe.COMparity = OperationalParity
                                Manager.MyCommPipe.ConnectPipe()
                                PositionCombo(Manager.COMBaudBox, Manager.MyCommPipe.COMbaud.ToString)
                            End If
                        Else
                            'sending Bootload setting
                            If Manager.MyCommPipe.COMbaud <> 38400 Or Manager.MyCommPipe.COMbits <> 8 Or _
                                Manager.MyCommPipe.COMstop <> 1 Or Manager.MyCommPipe.COMparity <> "N" Then
                                'switch to bootload setting
                                Manager.MyCommPipe.Close()
                                Manager.MyCommPipe.COMbaud = 38400
                                Manager.MyCommPipe.COMbits = 8
                                Manager.MyCommPipe.COMstop = 1
                                Manager.MyCommPipe.COMparity = "N"
                                Manager.MyCommPipe.ConnectPipe()
                                PositionCombo(Manager.COMBaudBox, Manager.MyCommPipe.COMbaud.ToString)
                            End If
                        End If
                    End If

                Case Else
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FirmwareUpdate_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub
End Class
