' Handles the Manager form's menus, the frequency tree's context-menu and key events, the
' serial-port setting controls, and files dropped onto the terminal window. The frequency tree has
' one branch per channel, with child 0 holding the RX frequency, child 1 the TX frequency and an
' optional child 2 holding a bandwidth letter. The shared indices CurrentChannelBranchClicked and
' CurrentChannelNodeClicked pick the node that the menu handlers act on, and leaving the tree
' resets both. SaveSetup calls UpdateRadioValues, which runs ReadFreqTree to copy the tree text
' into CurrentRadio's Frequency objects before the file is written, so edits in the tree reach the
' saved file. Dropping an existing file on the terminal opens a FileTransmit window, and that
' window's SendString event is passed on to SendString.
Imports System.IO.Ports
Imports System.ComponentModel
Imports System.Net.Sockets
Imports System.IO

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the stored branch and node indices against the tree, then does nothing further in
    ''' either case; any exception is swallowed.
    ''' </summary>
    Private Sub FreqTree_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FreqTree.KeyPress
        Try
            Dim tmpTree As TreeView = FreqTree
            ' VB "And" evaluates both sides, and the branch index is only checked against its
            ' upper bound, so a branch of -1 passes here and the Item(-1) call below throws into
            ' the Catch.
            If CurrentChannelNodeClicked >= 0 And CurrentChannelBranchClicked < tmpTree.Nodes.Count Then
                If CurrentChannelNodeClicked < tmpTree.Nodes.Item(CurrentChannelBranchClicked).Nodes.Count Then

                End If
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Once both are -1, the menu handlers' Nodes.Item(-1) calls throw and are caught, so no node
    ''' changes until new indices are stored.
    ''' </summary>
    Private Sub FreqTree_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FreqTree.Leave
        CurrentChannelNodeClicked = -1
        CurrentChannelBranchClicked = -1
    End Sub
    ''' <summary>
    ''' Opens the tree's context menu on hover, but only when some node is selected.
    ''' </summary>
    Private Sub FreqTree_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles FreqTree.MouseHover
        Try
            ' The sender is converted late to TreeView; if it is not one, the cast throws and the
            ' empty Catch absorbs it.
            Dim tv As TreeView = sender
            If (Not (tv Is Nothing) AndAlso Not (tv.SelectedNode) Is Nothing) Then
                If (Not (tv.ContextMenuStrip Is Nothing)) Then
                    tv.ContextMenuStrip.Visible = True
                    tv.ContextMenuStrip.Enabled = True
                    tv.ContextMenuStrip.Show()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub FreqTree_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles FreqTree.NodeMouseClick
        ' A right click selects its node too, so the node's menu acts on the node clicked.
        If e.Button = MouseButtons.Right Then FreqTree.SelectedNode = e.Node
    End Sub
    Private Sub FreqCMS_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        Try
            Dim tmpTree As TreeView = FreqTree
            ' The item's text only has to be non-empty; its value is not otherwise used here.
            Dim tmpString As String = e.ClickedItem.Text
            ' Acts on child index 0 or 1, the RX or TX node, and opens it for editing as a second
            ' click does, so FreqTree_AfterLabelEdit takes the typed frequency.
            If CurrentChannelNodeClicked < 2 And tmpString.Count > 0 And CurrentChannelBranchClicked < tmpTree.Nodes.Count Then
                If CurrentChannelNodeClicked < tmpTree.Nodes.Item(CurrentChannelBranchClicked).Nodes.Count Then
                    tmpTree.Nodes.Item(CurrentChannelBranchClicked).Nodes.Item(CurrentChannelNodeClicked).BeginEdit()
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub Bandwidth_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        Try
            Dim tmpTree As TreeView = FreqTree
            ' The item text is what becomes the bandwidth letter below.
            Dim tmpString As String = e.ClickedItem.Text
            ' Acts on child index 2 alone, the bandwidth node, which takes the letter; the RX and TX
            ' nodes keep their frequencies.
            If CurrentChannelNodeClicked = 2 And tmpString.Count > 0 And CurrentChannelBranchClicked < tmpTree.Nodes.Count Then
                If CurrentChannelNodeClicked < tmpTree.Nodes.Item(CurrentChannelBranchClicked).Nodes.Count Then
                    ' Keeps only the first letter, upper-cased, so an item "Narrow" gives "N",
                    ' which ReadFreqTree maps to NARROW; any letter other than W or N becomes
                    ' UNKNOWN there.
                    Dim p = CChar(Strings.Left(tmpString, 1).ToUpper)
                    tmpTree.Nodes.Item(CurrentChannelBranchClicked).Nodes.Item(CurrentChannelNodeClicked).Text = p
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only reads the selected node's index and parent, and changes no state. With no node
    ''' selected, SelectedNode.Index throws NullReferenceException, which the Catch swallows.
    ''' </summary>
    Private Sub FreqTree_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles FreqTree.PreviewKeyDown
        Try
            Dim tmpTree As TreeView = FreqTree
            Dim tmpSelectedNode As Integer
            If Not (tmpTree Is Nothing) Then
                tmpSelectedNode = tmpTree.SelectedNode.Index
                If tmpSelectedNode >= 0 Then
                    If Not tmpTree.SelectedNode.Parent Is Nothing Then
                    End If
                End If

                If tmpSelectedNode = 2 Then
                End If


            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MenuStrip2_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip2.ItemClicked

    End Sub

    Private Sub ExpertMenuItem_Click(sender As Object, e As EventArgs) Handles ExpertMenuItem.Click
        ' ChangeProgramMode applies the mode, and the File and View menus read ProgramOperation
        ' each time they open to decide whether expert-only items are shown.
        ProgramOperation = viewMODES.EXPERT
        ChangeProgramMode()
    End Sub

    Private Sub BasicMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BasicMenuItem.Click

        ProgramOperation = viewMODES.BASIC
        ChangeProgramMode()

        ' Set after ChangeProgramMode, so the label ends up visible whatever that call did to it.
        Label30.Visible = True

    End Sub

    Private Sub MyIPAddressMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyIPAddressMenuItem.Click
        Try
            Dim tmpstr As String = ""
            ' Builds a count header followed by one address per line; two addresses give
            ' "Interface count:2" and then the two addresses. Each element is taken as a String,
            ' and any exception skips the message box entirely.
            Dim tmpal As ArrayList = TelnetClient.FindMyIPv4List()
            tmpstr = "Interface count:" & tmpal.Count.ToString & vbCrLf
            For Each ip As String In tmpal
                tmpstr = tmpstr & ip & vbCrLf
            Next
            MsgBox(tmpstr)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LoadSetupMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadSetupMenuItem.Click
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.DefaultExt = "rdax"
        OpenFileDialog1.Title = "Load Radio Setup Information"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Radio Congif (RDAT,RDAX)|*.RDAT;*.RDAX| All Files (*.*)|*.*"
        ' Each load starts in ManagerDataDir. SaveSetup instead prefers the last directory it
        ' saved to.
        OpenFileDialog1.InitialDirectory = ManagerDataDir
        Dim openResult As DialogResult = OpenFileDialog1.ShowDialog()
        If openResult = DialogResult.OK And OpenFileDialog1.CheckFileExists Then
            Dim LastSlash As Integer
            LastSlash = InStrRev(OpenFileDialog1.FileName, "\")
            If LastSlash > 0 Then
                ConfigFileText.Text = Microsoft.VisualBasic.Right(OpenFileDialog1.FileName, OpenFileDialog1.FileName.Length - LastSlash)
            Else
                ConfigFileText.Text = OpenFileDialog1.FileName
            End If
            LoadRadioModelxml(OpenFileDialog1.FileName)
            ' Runs only after a file was chosen and LoadRadioModelxml has returned.
            DefaultValues.InitDefaultGrid()
        End If

    End Sub
    Private Sub SaveSetupMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveSetupMenuItem.Click
        'Save a radiosetup file
        Try
            SaveSetup(CurrentRadio)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The order matters: tree edits are pulled into the model before the dialog opens, then the
    ''' save time is stamped, the bound ID box is committed and the file is written. Any exception
    ''' shows ex.Message instead of propagating.
    ''' </summary>
    Friend Sub SaveSetup(ByRef rd As TornetoModel)
        'Save a radiosetup file
        Try
            UpdateRadioValues(rd)
            ' Proposes the trimmed serial box text as the file name.
            SaveFileDialog1.FileName = Trim(SerialBox.Text)
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "rdax"
            SaveFileDialog1.OverwritePrompt = True
            SaveFileDialog1.Title = "Save Radio Setup Information"
            SaveFileDialog1.Filter = "Radio config files (*.rdax)| *.rdax"
            ' LastStoreDirectory only holds a path after a save succeeds. A length of 0 or 1 falls
            ' back to ManagerDataDir.
            If LastStoreDirectory.Length > 1 Then
                SaveFileDialog1.InitialDirectory = LastStoreDirectory
            Else
                SaveFileDialog1.InitialDirectory = ManagerDataDir
            End If
            Dim saveResult As DialogResult = SaveFileDialog1.ShowDialog()
            If saveResult = DialogResult.OK And Len(SaveFileDialog1.FileName) > 0 Then
                rd.DateSaved = Now
                ' WriteValue pushes the ID box text into its first binding's source, so a value
                ' that is typed but not yet committed is still included in the saved data.
                If MyIDBox.DataBindings.Count > 0 Then MyIDBox.DataBindings(0).WriteValue()
                INIsubs.SaveRadioData(SaveFileDialog1.FileName, rd)
                LastStoreDirectory = SaveFileDialog1.FileName
                Dim ExitSub As Boolean = False
                While LastStoreDirectory.Length > 0 And ExitSub = False
                    If Not (Strings.Right(LastStoreDirectory, 1) = "\") Then
                        LastStoreDirectory = Strings.Left(LastStoreDirectory, LastStoreDirectory.Length - 1)
                    Else
                        ExitSub = True
                    End If
                End While
            End If
        Catch ex As Exception
            MsgBox("The radio setup could not be saved." & vbCr & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns quietly when rd or its Channels is Nothing. ReadFreqTree writes into CurrentRadio
    ''' rather than rd; SaveSetupMenuItem passes CurrentRadio, so there the two are the same object.
    ''' </summary>
    Public Sub UpdateRadioValues(ByRef rd As TornetoModel)
        Try
            If rd Is Nothing Then Return
            If rd.Channels Is Nothing Then Return
            ReadFreqTree()
        Catch ex As Exception
        End Try

        Try

        Catch ex As Exception

        End Try
    End Sub
    Public Sub ReadFreqTree()
        If CurrentRadio Is Nothing Then Return
        If CurrentRadio.Channel Is Nothing Then Return
        ' Each channel has its own Try, so a bad entry affects only that channel. A bad entry can
        ' be non-numeric text, a missing child, or fewer branches than channels. Fields already
        ' assigned for that channel before the failure keep their new values.
        For knt = 0 To CurrentRadio.Channels.Count - 1
            Dim tempstr As String
            Dim tmpChan As Frequency = Nothing
            Try
                tempstr = Trim(Str(FreqTree.Nodes(knt).Nodes(0).Text))
                ' GetFrequency is 1-based here, so branch 0 corresponds to channel 1. It fills
                ' tmpChan by reference, and when it leaves tmpChan as Nothing the channel is left
                ' untouched.
                CurrentRadio.GetFrequency(knt + 1, tmpChan)
                If Not (tmpChan Is Nothing) Then
                    CurrentRadio.Channels(knt).RXfreq = Convert.ToDouble(tempstr)
                    tempstr = Trim(FreqTree.Nodes(knt).Nodes(1).Text)
                    tmpChan.TXfreq = Convert.ToDouble(tempstr)
                    tempstr = Trim(Str(FreqTree.Nodes(knt).Nodes(0).Text))
                    tmpChan.RXfreq = Convert.ToDouble(tempstr)
                    ' A branch with only RX and TX children gets UNKNOWN bandwidth. An empty
                    ' bandwidth node makes First() throw, which leaves that channel's RX and TX
                    ' already updated.
                    If FreqTree.Nodes(knt).Nodes.Count > 2 Then
                        tempstr = CChar(FreqTree.Nodes(knt).Nodes(2).Text.Trim.First)
                        tempstr = tempstr.ToUpper
                        ' Only the first letter counts, so "w" or "Wide" gives WIDE, "N" gives
                        ' NARROW and anything else gives UNKNOWN.
                        Select Case tempstr
                            Case "W"
                                tmpChan.Bandwidth = Frequency.BANDWIDTHTYPES.WIDE
                            Case "N"
                                tmpChan.Bandwidth = Frequency.BANDWIDTHTYPES.NARROW
                            Case Else
                                tmpChan.Bandwidth = Frequency.BANDWIDTHTYPES.UNKNOWN
                        End Select
                    Else
                        tmpChan.Bandwidth = Frequency.BANDWIDTHTYPES.UNKNOWN
                    End If

                End If

            Catch ex As Exception
            End Try
        Next
    End Sub

    Private Sub WMXMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WMXMenuItem.Click
        ' FileMenuItem_DropDownOpened makes this item visible only in expert mode.
        WMX.Show()


    End Sub
    ''' <summary>
    ''' Does nothing unless connected. A firmware version at least MinBootRev sets valid; each
    ''' warning box lets Retry go on anyway through shownotvalid, while Cancel stops.
    ''' </summary>
    Private Sub UpdateFirmwareMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateFirmwareMenuItem.Click
        Dim valid As Boolean = False
        Dim shownotvalid As Boolean = False
        Try
            If Not MyCommPipe.Connected Then Exit Sub
            If CurrentRadio.BootLoader = BOOTLOADERS.BOOT_NONE Then
                If MsgBox("Sorry. This model does not support firmware updating " & vbCrLf & " via RadioManager.  Click Cancel to cancel/stop.", MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then shownotvalid = True
            Else
                ' "And" evaluates both operands, so VersionIsAtLeast is called even when the
                ' version is empty. The empty case is then told apart below and asks for discovery
                ' first.
                If VersionIsAtLeast(CurrentRadio.FirmwareVersion.Value, CurrentRadio.MinBootRev) And CurrentRadio.FirmwareVersion.Value.Trim.Count > 0 Then
                    valid = True
                Else
                    If CurrentRadio.FirmwareVersion.Value <> "" Then
                        If MsgBox("Error.  Cannot update firmware. " & vbCrLf & "Devices must have firmware version " & CurrentRadio.MinBootRev & " or later to upload. " & vbCrLf & " Your product has firmare version " & CurrentRadio.FirmwareVersion.Value, MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then shownotvalid = True
                    Else
                        If MsgBox("Error. You must discover radio and read firmware version first.", MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then shownotvalid = True
                    End If

                End If
            End If

            If valid Or shownotvalid Then
                MyFirmwareUpdate.Show()
                ' Passes the current serial settings to the updater for COM links; any other link
                ' method sets OperationalBaud to 0.
                If MyCommPipe.MyCommMethod = CommunicationPipe.CommunicationMethod.COMport Then
                    MyFirmwareUpdate.OperationalBaud = MyCommPipe.COMbaud
                    MyFirmwareUpdate.Operationalbits = MyCommPipe.COMbits
                    MyFirmwareUpdate.Operationalstop = MyCommPipe.COMstop
                    MyFirmwareUpdate.OperationalParity = MyCommPipe.COMparity
                Else
                    MyFirmwareUpdate.OperationalBaud = 0
                End If

                ' These properties are all set before InitializeForms, GetFileName and
                ' ReadBinFromFile run.
                MyFirmwareUpdate.TargetBootMethod = CurrentRadio.BootLoader
                MyFirmwareUpdate.TargetFirmwareVer = CurrentRadio.FirmwareVersion.Value
                MyFirmwareUpdate.InitializeForms()
                MyFirmwareUpdate.GetFileName()
                MyFirmwareUpdate.ReadBinFromFile()
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        'Exit program
        Try
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AboutMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        AboutBox1.Show()
    End Sub

    Private Sub COMbits_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles COMbits.ValueChanged
        Try
            ' Each control change is pushed into MyCommPipe immediately; the stop-bit and parity
            ' handlers below work the same way.
            MyCommPipe.COMbits = Convert.ToInt32(COMbits.Value)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub OFFbutton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OFFbutton.Click
        Try
            ' Nothing is queued when disconnected. Otherwise OFF is queued and the state becomes
            ' POWERINGDOWN.
            If (MyCommPipe.Connected) Then
                PutInCommandQueue("OFF", "")
                CurrentOperation = MACHINESTATES.POWERINGDOWN
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub NMEAListBox_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles NMEAListBox.HandleCreated
    End Sub
    Private Sub NMEAListBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NMEAListBox.MouseClick
        Try
            ' Clicking the list sets Update5, as other edit handlers in this file set Update4,
            ' Update7 or Update9 for their own controls.
            Update5.Checked = True
        Catch ex As Exception

        End Try
    End Sub
    Private Sub NMEAListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NMEAListBox.SelectedIndexChanged
    End Sub

    Private Sub StopUD_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StopUD.ValueChanged
        ' This handler has no Try, so a failing conversion or assignment here is not caught
        ' locally.
        MyCommPipe.COMstop = Convert.ToInt32(StopUD.Value)
    End Sub

    Private Sub ParityCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParityCombo.SelectedIndexChanged
        Try
            ' Skipped when nothing is selected or the text is empty; otherwise the text itself is
            ' stored as the parity.
            If Not (ParityCombo.SelectedIndex < 0) Then
                If ParityCombo.Text.Count > 0 Then
                    MyCommPipe.COMparity = ParityCombo.Text
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub In0List_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles In0List.SelectedIndexChanged
    End Sub

    Private Sub In0List_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles In0List.Validating

    End Sub
    Private Sub Trig1CLB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Trig1CLB.SelectedIndexChanged
    End Sub
    Private Sub EncryptionDD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EncryptionDD.SelectedIndexChanged
        Try
            ' Both the encryption choice and the key phrase set the same Update7 box.
            Update7.Checked = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub KeyPhrase_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeyPhrase.TextChanged
        Try
            Update7.Checked = True
        Catch ex As Exception

        End Try

    End Sub
    Public Sub ServerIP_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' A selection of -1 leaves the previous ServerAddrHint in place.
            If Not (TCPServerIP.SelectedIndex < 0) Then
                MyCommPipe.ServerAddrHint = TCPServerIP.SelectedItem
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub FileMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMenuItem.Click

    End Sub

    Private Sub FileMenuItem_DropDownOpened(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMenuItem.DropDownOpened
        Try
            ' Items are looked up by name. If "UpdateFirmwareMenuItem" is not found, nothing below
            ' runs and visibility stays as it was.
            If FileMenuItem.DropDownItems.Item("UpdateFirmwareMenuItem") Is Nothing Then Exit Sub
            WMXMenuItem.Visible = (ProgramOperation = viewMODES.EXPERT)
            FileMenuItem.DropDownItems.Item("UpdateFirmwareMenuItem").Visible = (ProgramOperation = viewMODES.EXPERT)
            ViewMenuItem.DropDownItems.Item("DisplayParserTSMI").Visible = (ProgramOperation = viewMODES.EXPERT)
            If (MyCommPipe.Connected) Then
                ' Firmware update is offered only while connected, and
                ' UpdateFirmwareMenuItem_Click checks the connection again before acting.
                FileMenuItem.DropDownItems.Item("UpdateFirmwareMenuItem").Enabled = True
            Else
                FileMenuItem.DropDownItems.Item("UpdateFirmwareMenuItem").Enabled = False
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CarrDetectLevel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarrDetectLevel.ValueChanged
        Update4.Checked = True
    End Sub
    Private Sub COMBaudBox_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COMBaudBox.SelectedIndexChanged

    End Sub
    Private Sub SingleHopCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingleHopCB.CheckedChanged
        Update9.Checked = True
    End Sub

    Private Sub RepeaterDelayUD_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepeaterDelayUD.ValueChanged
        Update9.Checked = True
    End Sub
    Private Sub DisplayParserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayParserTSMI.Click
        Try
            ' One DisplayParser is created on first use and reused after that.
            If (MyDisplayParser Is Nothing) Then
                MyDisplayParser = New DisplayParser()
            End If
            MyDisplayParser.Show()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ViewMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewMenuItem.Click

    End Sub

    Private Sub ViewMenuItem_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewMenuItem.DropDownOpening
        Try
            ' Applies the same expert-only rule as FileMenuItem_DropDownOpened to both items, so
            ' opening either menu brings them in line with the current mode.
            If (ProgramOperation = viewMODES.EXPERT) Then
                FileMenuItem.DropDownItems.Item("UpdateFirmwareMenuItem").Visible = True
                ViewMenuItem.DropDownItems.Item("DisplayParserTSMI").Visible = True
            Else
                FileMenuItem.DropDownItems.Item("UpdateFirmwareMenuItem").Visible = False
                ViewMenuItem.DropDownItems.Item("DisplayParserTSMI").Visible = False
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub CB_RTSOn_CheckedChanged(sender As Object, e As EventArgs) Handles CB_RTSOn.CheckedChanged
        Try
            ' Each check change drives the RTS line immediately; the DTR handler below does the
            ' same for DTR.
            MyCommPipe.SetRTS(CB_RTSOn.Checked)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CB_DTROn_CheckedChanged(sender As Object, e As EventArgs) Handles CB_DTROn.CheckedChanged
        Try
            MyCommPipe.SetDTR(CB_DTROn.Checked)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Declared WithEvents, so FileTransferWindow_SendString stays attached even when a new
    ''' FileTransmit is assigned to this field.
    ''' </summary>
    Private WithEvents FileTransferWindow As FileTransmit

    ''' <summary>
    ''' Collects both payloads when both are present: dropped text becomes one entry and dropped
    ''' file paths are appended after it. The list is empty when neither payload is present.
    ''' </summary>
    Private Function GetDragFiles(ByRef e As System.Windows.Forms.DragEventArgs) As List(Of String)

        Dim FileList As New List(Of String)
        If e.Data.GetDataPresent(DataFormats.Text) Then
            FileList.Add(e.Data.GetData(DataFormats.Text))
        End If
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            FileList.AddRange(e.Data.GetData(DataFormats.FileDrop))
        End If
        Return FileList

    End Function

    Private Sub TerminalWindow_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TerminalWindow.DragEnter
        ' The drop is allowed only if at least one candidate names an existing file; text that is
        ' not a path leaves the effect as None.
        e.Effect = DragDropEffects.None
        For Each File As String In GetDragFiles(e)
            If My.Computer.FileSystem.FileExists(File) Then
                e.Effect = DragDropEffects.Copy
                Exit For
            End If
        Next

    End Sub

    Private Sub TerminalWindow_DragLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerminalWindow.DragLeave
    End Sub

    Private Sub TerminalWindow_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TerminalWindow.DragDrop
        ' Creates the window when it is missing or disposed and shows it if hidden. Each existing
        ' file is then assigned in turn to the same window's File.
        For Each File As String In GetDragFiles(e)
            If My.Computer.FileSystem.FileExists(File) Then
                If FileTransferWindow Is Nothing Then FileTransferWindow = New FileTransmit
                If FileTransferWindow.IsDisposed Then FileTransferWindow = New FileTransmit
                If Not FileTransferWindow.Visible Then FileTransferWindow.Show()
                FileTransferWindow.File = File
            End If
        Next
    End Sub
    Private Sub FileTransferWindow_SendString(ByRef s As String) Handles FileTransferWindow.SendString
        ' Forwards the window's string unchanged to SendString.
        SendString(s)
    End Sub

End Class
