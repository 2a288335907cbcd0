' Event handlers for the radio settings form. Most edits to a settings control set one of the
' Update1 to Update10 check boxes, so the radio knows which groups of settings changed and need to
' be sent. The FreqTree holds one node per channel, each with RX and TX child nodes. BuildFreqTree
' fills it from a model's Channels list, and UpdateTestSettings later reads those nodes by
' position to label the test buttons, so it depends on the tree having been built. Other handlers
' save and load radio setups against CurrentRadio, pad repeater grid entries, and put statistics
' and test-transmit commands on the command queue.
Partial Public Class Manager
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Marks all ten settings groups, plus the RX and TX nodes of every channel. Any bandwidth node
    ''' at index 2 is left unchecked. Each channel node must have at least two children, which
    ''' BuildFreqTree gives every node it adds.
    ''' </summary>
    Private Sub StoreAllBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StoreAllBut.Click
        Update1.Checked = True
        Update2.Checked = True
        Update3.Checked = True
        Update4.Checked = True
        Update5.Checked = True
        Update6.Checked = True
        Update7.Checked = True
        Update8.Checked = True
        Update9.Checked = True
        Update10.Checked = True
        For i = 0 To FreqTree.Nodes.Count - 1
            FreqTree.Nodes(i).Nodes(0).Checked = True
            FreqTree.Nodes(i).Nodes(1).Checked = True
        Next

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

  
    ''' <summary>
    ''' Rounds the TX rate down to a whole number of Increment steps, and FrameTime_ValueChanged
    ''' sets that step to the frame time. Example with Increment 20: 55 gives Int(2.75) = 2, so 40;
    ''' 15 gives 0, which is raised to the frame time, 20; 0 stays 0. Writing the rounded value
    ''' raises this event once more, and on that pass the value is already a multiple, so it stays
    ''' the same and no further event fires.
    ''' </summary>
    Private Sub TXrate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXrateUD.ValueChanged
        Dim tx As Integer = 0
        'because of the rounding, the code appears convoluted
        'it is necessary to make sure the firmware doesn't just round down
        'to the next lower frame time
        Update6.Checked = True
        Try
            If TXrateUD.Value > 0 Then
                ' Decimal division by a zero Increment, or a result outside the control's range,
                ' throws, and the Catch then falls back to the frame time.
                tx = System.Convert.ToInt32(TXrateUD.Increment * Int(TXrateUD.Value / TXrateUD.Increment))
                If tx = 0 Then tx = System.Convert.ToInt32(FrameTime.Value)
            Else
                tx = 0
            End If
            If tx >= 0 Then
                TXrateUD.Value = tx
            End If
        Catch ex As Exception
            TXrateUD.Value = FrameTime.Value
        End Try
        Try
            ValidateSettings()
            ' A zero TX rate is exempt from this warning. Only a nonzero rate below one frame
            ' triggers it, and any exception from the validation or the check is swallowed.
            If TXrateUD.Value < FrameTime.Value And TXrateUD.Value <> 0 Then MsgBox("TX Rate cannot be less than the TDMA Frame Time." & vbCr & "Decrease Frame Time or increase TX Rate")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PositionGroup_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PositionGroup.Enter

    End Sub

    ''' <summary>
    ''' Each trigger-related control (distance, speed, proximity, input list) marks settings group
    ''' 8.
    ''' </summary>
    Private Sub TrigDXbox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrigDXbox.ValueChanged
        Update8.Checked = True
    End Sub

    Private Sub TrigSpeed_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrigSpeedUD.ValueChanged
        Update8.Checked = True
    End Sub

    Private Sub ProxTrigger_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProxTrigger.ValueChanged
        Update8.Checked = True
    End Sub

    ''' <summary>
    ''' Makes the checked list behave like a single-choice list. SetItemCheckState raises ItemCheck
    ''' again for every item it clears, so the Static flag makes those nested events return at once.
    ''' </summary>
    Private Sub TrigCheckBox_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles In0List.ItemCheck
        Static dualEventRecur As Boolean = False

        Try
            If dualEventRecur = True Then 'is also an event to be ignored
                Exit Sub
            End If
            dualEventRecur = True         'Set the variable to 'Secondary event trig'

            Dim index As Integer = e.Index
            Dim sendlist As CheckedListBox = CType(sender, CheckedListBox)
            ' Every checked item is cleared and the clicked item is then forced to Checked. The
            ' list acts as a single choice, and the clicked item always ends checked. The checked
            ' indices are copied first, since clearing them changes the collection.
            For Each temp1 As Integer In sendlist.CheckedIndices.Cast(Of Integer).ToList
                sendlist.SetItemCheckState(temp1, CheckState.Unchecked)
                'Reset(currect/primary) list to unchecked
            Next

            ' Setting NewValue instead of calling SetItemCheckState overrides the state the
            ' clicked item was about to get, so clicking an already checked item cannot uncheck
            ' it.
            e.NewValue = CheckState.Checked
            'Set current list item to 'checked'

            'Now set triggers based on new settings
            Update8.Checked = True

        Catch ex As Exception

        End Try
        ' This runs after the Catch as well, so an exception inside the handler cannot leave the
        ' guard set and block every later click.
        dualEventRecur = False 'set variable so more events can fire again
    End Sub

    ''' <summary>
    ''' The text is rewritten by Subs.ForceHexString once the box validates, and then group 2 is
    ''' marked.
    ''' </summary>
    Private Sub TOIDbox_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TOIDbox.Validated
        TOIDbox.Text = Subs.ForceHexString(TOIDbox.Text)
        Update2.Checked = True
    End Sub

    ''' <summary>
    ''' Keeps the RX radio buttons in step with the typed mask. "FFFF" selects RXme, and some
    ''' patterns select RXall; any other text leaves both buttons as they are. While the box is
    ''' hidden, "0", "1000", "F000" and "*" also count as RXall, besides "0000" and "****".
    ''' </summary>
    Private Sub AddrMask_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddrMask.TextChanged
        Update2.Checked = True
        If AddrMask.Visible = False Then
            If AddrMask.Text.ToUpper = "FFFF" Then RXmeButton.Checked = True


            If AddrMask.Text.ToUpper = "0" Or AddrMask.Text.ToUpper = "1000" Or AddrMask.Text.ToUpper = "0000" Or AddrMask.Text.ToUpper = "F000" Or AddrMask.Text.ToUpper = "****" Or AddrMask.Text.ToUpper = "*" Then
                RXallButton.Checked = True
            End If
        Else
            If AddrMask.Text.ToUpper = "FFFF" Then RXmeButton.Checked = True


            If AddrMask.Text.ToUpper = "0000" Or AddrMask.Text.ToUpper = "****" Then
                RXallButton.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a mask string one character at a time. Hex digits 1 to F are kept in upper case, '0'
    ''' and '*' both become '0', and everything else is dropped. Example: "a*-3" gives "A03". Empty
    ''' input gives "". InStr returns a position, and any nonzero position counts as True.
    ''' </summary>
    Private Function MakeMask(ByVal m As String) As String
        Dim ch As Char
        If m.Length > 0 Then
            m = m.ToUpper
            MakeMask = ""
            For n = 1 To m.Length
                ch = Mid(m, n, 1)
                If InStr("123456789ABCDEF", ch) Then
                    MakeMask = MakeMask & ch
                Else
                    If InStr("0*", ch) Then MakeMask = MakeMask & "0"
                End If
            Next
        Else
            MakeMask = ""
        End If
    End Function
    ''' <summary>
    ''' Same hex normalisation as the TOID box, applied after the mask is validated.
    ''' </summary>
    Private Sub AddrMask_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddrMask.Validated
        AddrMask.Text = Subs.ForceHexString(AddrMask.Text)
        Update2.Checked = True
    End Sub

    Private Sub NumDataBits_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumDataBits.ValueChanged
        Update3.Checked = True
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click

        MsgBox("Radio Manager.  Version " & ProductVersion)


    End Sub

    Private Sub PowerOutputSetting_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PowerOutputSetting.ValueChanged
        Update4.Checked = True
    End Sub

    Private Sub MaxPacket_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaxPacket.ValueChanged
        Update4.Checked = True
    End Sub

    Private Sub IOModeCombo_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IOModeCombo.SelectedIndexChanged
        Update4.Checked = True
    End Sub

    Private Sub EchoCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub

    Private Sub RemoteAccessCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoteAccessCheck.CheckedChanged
        Update4.Checked = True
    End Sub

    Private Sub LEDsOFF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub

    Private Sub LEDsButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub

    Private Sub StatusTextTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusTextTop.Click
    End Sub

    ''' <summary>
    ''' Shows the whole ErrorLog text as the tooltip, or "No Errors" when the log is empty.
    ''' </summary>
    Private Sub StatusTextTop_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusTextTop.MouseHover
        If Len(ErrorLog) > 0 Then
            mytip.Active = True
            mytip.SetToolTip(StatusTextTop, ErrorLog)
        Else
            mytip.Active = True
            mytip.SetToolTip(StatusTextTop, "No Errors")
        End If
    End Sub

    ''' <summary>
    ''' Suggests the trimmed serial number as the file name. The dialog opens in the last folder
    ''' used, or in ManagerDataDir when no folder is remembered yet.
    ''' </summary>
    Private Sub SaveRadioSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveRadioSetupToolStripMenuItem.Click

        SaveDialog1.FileName = Trim(SerialBox.Text)
        SaveDialog1.AddExtension = True
        SaveDialog1.DefaultExt = "rdax"
        SaveDialog1.OverwritePrompt = True
        SaveDialog1.Title = "Save Radio Setup Information"
        SaveDialog1.Filter = "Radio config files (*.rdax)| *.rdax"
        If LastStoreDirectory.Length > 1 Then
            SaveDialog1.InitialDirectory = LastStoreDirectory
        Else
            SaveDialog1.InitialDirectory = ManagerDataDir
        End If
        If SaveDialog1.ShowDialog() <> DialogResult.OK Then Return

        If Len(SaveDialog1.FileName) > 0 Then
            CurrentRadio.DateSaved = Now
            ' Pushes the ID box's value into its bound source first, so an edit still in the box
            ' is included in the saved data.
            If MyIDBox.DataBindings.Count > 0 Then MyIDBox.DataBindings(0).WriteValue()
            Call INIsubs.SaveRadioData(SaveDialog1.FileName, CurrentRadio)
            ' The full path is stored first and then cut back below to the folder that holds the
            ' file.
            LastStoreDirectory = SaveDialog1.FileName


            Dim ch As Boolean = False

            ' Drops characters from the end until the last one is a backslash. Example:
            ' "C:\Data\R1.rdax" becomes "C:\Data\". A path with no backslash shrinks to empty, so
            ' the next save opens in ManagerDataDir.
            Do While (LastStoreDirectory.Length > 0) And ch = False
                If Not Strings.Right(LastStoreDirectory, 1) = "\" Then
                    LastStoreDirectory = Strings.Left(LastStoreDirectory, LastStoreDirectory.Length - 1)
                Else
                    ch = True
                End If
            Loop


        End If


    End Sub

    ''' <summary>
    ''' Reads a saved model into a temporary object, then switches CurrentRadio to that model number
    ''' and merges the loaded settings into it. The update marks are cleared because the form now
    ''' matches the loaded data, and the feature tabs are rebuilt. Any failure is swallowed, and the
    ''' form keeps whatever state was reached.
    ''' </summary>
    Function LoadRadioModelxml(ByRef fname As String) As Boolean

        Try

            Dim RadioParams As New XMLsaver
            Dim tempRadio As New TornetoModel


        
            RadioParams.RestoreXMLobject(fname, tempRadio)

            ' The model is switched before merging, so the settings are merged into a profile of
            ' the matching model.
            ChangeRadioModel(tempRadio.ModelNumber.Value)

            If CurrentRadio IsNot Nothing Then CurrentRadio.MergeSettings(tempRadio)

            ClearUpdateChecks()

            BuildFeatureTabs(CurrentRadio)

        Catch ex As Exception

        End Try
    End Function

 

    ''' <summary>
    ''' Offers the manager config file by default and passes the chosen path to INIsubs.LoadConfig;
    ''' nothing happens if the dialog is cancelled.
    ''' </summary>
    Private Sub LoadConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.DefaultExt = ".ini"

        OpenFileDialog1.FileName = ManagerConfigFile
        OpenFileDialog1.Title = "Load Manager Configuration"
       
        Dim openResult As DialogResult = OpenFileDialog1.ShowDialog()

        If openResult = DialogResult.OK Then INIsubs.LoadConfig(OpenFileDialog1.FileName)


    End Sub

    Private Sub LoadSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SaveSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Copies the selected Setting's value into CurrentRadio.OTAbaud. A null selection skips the
    ''' copy but still marks group 4, and a failed cast is swallowed.
    ''' </summary>
    Private Sub OTABaudList_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OTABaudList.SelectedIndexChanged
        Try
            Dim myselection As Setting = OTABaudList.SelectedValue

            If myselection IsNot Nothing Then CurrentRadio.OTAbaud.Value = myselection.Value
            Update4.Checked = True

        Catch ex As Exception

        End Try
    End Sub

    Private Sub NMEAout_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update5.Checked = True
    End Sub

    Private Sub SlotTimeBox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlotTimeBox.ValueChanged
        Update6.Checked = True
        ValidateSettings()
    End Sub

    Private Sub SlotQty_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlotQty.ValueChanged
        Update6.Checked = True
    End Sub

    ''' <summary>
    ''' Makes the TX rate and idle rate spinners step in whole frames. Changing the step does not
    ''' re-round the values they already hold.
    ''' </summary>
    Private Sub FrameTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrameTime.ValueChanged
        IdleRate.Increment = FrameTime.Value
        TXrateUD.Increment = FrameTime.Value
        Update6.Checked = True
        ValidateSettings()
    End Sub

    Private Sub IdleRate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IdleRate.ValueChanged
        Try
            Update6.Checked = True
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' When repeating is switched on, the warning box shows only in BASIC mode. If the grid is
    ''' hidden, each row is filled with "****" in both columns so that hidden entries have a defined
    ''' value. Either way group 9 is marked.
    ''' </summary>
    Private Sub RepeatEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepeatEnable.CheckedChanged
        If RepeatEnable.Checked Then
           
            If ProgramOperation = viewMODES.BASIC Then
                RepeaterWarningBox.Visible = True
            Else
                RepeaterWarningBox.Visible = False
            End If
            RepeaterGrid.Enabled = True
            RepeatCaption.Enabled = True
            If RepeaterGrid.Visible = False Then
                For ch = 1 To RepeaterGrid.RowCount

                    RepeaterGrid(0, ch - 1).Value = "****"
                    RepeaterGrid(1, ch - 1).Value = "****"
                Next
            End If
        Else
            RepeaterWarningBox.Visible = False
            RepeaterGrid.Enabled = False
            RepeatCaption.Enabled = False
            RepeaterGrid.CurrentCell.Selected = False
        End If
        Update9.Checked = True
    End Sub

    Private Sub DefaultsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultsButton.Click
        Dim fname As String
        Try
            fname = ModelNumBox.SelectedItem.ToString
            ' The profiles are built anew, so the model found holds its defaults, not the values
            ' read or edited since.
            InitializeRadioList()

            Dim tempradio As TornetoModel = RadioConfigurations.FindRadioModel(fname)
            ' When the model name is not found among the rebuilt profiles, CurrentRadio stays as
            ' it was, but the update marks are still cleared and the tabs rebuilt.
            If tempradio IsNot Nothing Then CurrentRadio = tempradio
            ClearUpdateChecks()
            BuildFeatureTabs(CurrentRadio)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RepeaterGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RepeaterGrid.CellContentClick

    End Sub

    Private Sub RepeaterGrid_CellLeave(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RepeaterGrid.CellLeave
        ' Entries are normalised whenever a cell or the whole grid loses focus.
        ValidateRepeaterEntries()
    End Sub

    Private Sub RepeaterGrid_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RepeaterGrid.CellValueChanged
        Update9.Checked = True
    End Sub

    ''' <summary>
    ''' EndEdit commits the cell being edited, so its typed text is in Value before padding. A lone
    ''' "*" expands to "****". Every cell is then left-padded with zeros and cut to its last four
    ''' characters: "12" gives "0012", "12345" gives "2345", and an empty cell gives "0000".
    ''' </summary>
    Sub ValidateRepeaterEntries()
        Dim tmp As String
        Dim k As Integer = 0
        RepeaterGrid.EndEdit()
        For k = 1 To RepeaterGrid.RowCount
            If RepeaterGrid(1, k - 1).Value = "*" Then RepeaterGrid(1, k - 1).Value = "****"
            If RepeaterGrid(0, k - 1).Value = "*" Then RepeaterGrid(0, k - 1).Value = "****"
            tmp = Strings.Right("0000" & Trim(RepeaterGrid(1, k - 1).Value), 4)
            RepeaterGrid(1, k - 1).Value = tmp
            tmp = Strings.Right("0000" & Trim(RepeaterGrid(0, k - 1).Value), 4)
            RepeaterGrid(0, k - 1).Value = tmp
        Next
    End Sub

    Private Sub Update9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Update9.CheckedChanged
    End Sub

    ''' <summary>
    ''' Each statistics button clears both terminal views and flushes the queue, so the "Stat"
    ''' request is not stuck behind earlier pending commands. The argument after "Stat" picks which
    ''' report is requested.
    ''' </summary>
    Private Sub EventCountersButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EventCountersButton.Click

        TerminalWindow.Clear()
        MyTerminal.Clear()
        Subs.FlushQueue()
        Subs.PutInCommandQueue("Stat 2", "")
    End Sub

    Private Sub GPSStatisticsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPSStatisticsButton.Click

        TerminalWindow.Clear()
        MyTerminal.Clear()
        Subs.FlushQueue()
        Subs.PutInCommandQueue("Stat 1", "")
    End Sub

    Private Sub BasicStatisticsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BasicStatisticsButton.Click
        TerminalWindow.Clear()
        MyTerminal.Clear()
        Subs.FlushQueue()
        Subs.PutInCommandQueue("Stat", "")

    End Sub

    Private Sub GroupNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupNum.ValueChanged


        Try
            Update2.Checked = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ClearUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearUpdates.Click
        ClearUpdateChecks()

    End Sub

    Private Sub RepeaterGrid_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepeaterGrid.Leave
        ValidateRepeaterEntries()

    End Sub

   
    ''' <summary>
    ''' Fills the tree with one node per channel, each with RX and TX child nodes, plus a BW child
    ''' in EXPERT mode on IF-programmable models. A Nothing model returns before anything is
    ''' touched. A model with no Channels list clears the tree and returns before new menus are
    ''' made. The context menus are recreated on each call, and their items are added after the
    ''' loop.
    ''' </summary>
    Public Sub BuildFreqTree(ByRef ch As TornetoModel)

        If ch Is Nothing Then Return

        FreqTree.Nodes.Clear()
        If ch.Channels Is Nothing Then Return

        Dim numperch As Integer = ch.Channels.Count

        FreqCMS = New ContextMenuStrip
        BandwidthCMS = New ContextMenuStrip

        AddHandler FreqCMS.ItemClicked, AddressOf FreqCMS_ItemClicked
        AddHandler BandwidthCMS.ItemClicked, AddressOf Bandwidth_ItemClicked

        Try

            Dim f As Frequency
            Dim ftext As String

            For ch1 As Integer = 0 To numperch - 1
                f = ch.Channels(ch1)
                ftext = "Channel " + Str(ch1 + 1)

                ' A negative ChannelNumber is replaced by the zero-based position of the channel
                ' in the list.
                If f.ChannelNumber < 0 Then f.ChannelNumber = ch1

                ' Where a node already exists at this index, only a changed frequency text is
                ' rewritten, and its check mark is cleared so the new value is not taken as
                ' already stored.
                If ch1 < FreqTree.Nodes.Count Then

                    If Not (FreqTree.Nodes(ch1).Nodes(0).Text = f.RXfreq.ToString) Then
                        FreqTree.Nodes(ch1).Nodes(0).Text = f.RXfreq.ToString
                        FreqTree.Nodes(ch1).Nodes(0).Checked = False
                    End If

                    If Not (FreqTree.Nodes(ch1).Nodes(1).Text = f.TXfreq.ToString) Then
                        FreqTree.Nodes(ch1).Nodes(1).Text = f.TXfreq.ToString
                        FreqTree.Nodes(ch1).Nodes(1).Checked = False
                    End If
                Else
                    ' A new channel node gets the icon at index 0, and its children get the icons
                    ' found by key in the tree's ImageList.
                    FreqTree.Nodes.Add(ftext)

                    FreqTree.Nodes(ch1).ImageIndex = 0
                    FreqTree.Nodes(ch1).SelectedImageIndex = 0


                    FreqTree.Nodes(ch1).Nodes.Add("RX")
                    FreqTree.Nodes(ch1).Nodes.Add("TX")

                    FreqTree.Nodes(ch1).Nodes(0).Text = f.RXfreq.ToString
                    FreqTree.Nodes(ch1).Nodes(0).ImageIndex = FreqTree.ImageList.Images.IndexOfKey(IMG_RX)
                    FreqTree.Nodes(ch1).Nodes(0).SelectedImageIndex = FreqTree.ImageList.Images.IndexOfKey(IMG_RX)
                    FreqTree.Nodes(ch1).Nodes(0).Checked = False
                    FreqTree.Nodes(ch1).Nodes(1).Text = f.TXfreq.ToString
                    FreqTree.Nodes(ch1).Nodes(1).ImageIndex = FreqTree.ImageList.Images.IndexOfKey(IMG_TX)
                    FreqTree.Nodes(ch1).Nodes(1).SelectedImageIndex = FreqTree.ImageList.Images.IndexOfKey(IMG_TX)
                    FreqTree.Nodes(ch1).Nodes(1).Checked = False

                    If ch.IFprogrammable And ProgramOperation = viewMODES.EXPERT Then
                        Dim bwstr As String = ""
                        FreqTree.Nodes(ch1).Nodes.Add("BW")


                        ' MIDBAND shows "?", and any bandwidth value not listed here leaves the
                        ' text empty.
                        Select Case f.Bandwidth
                            Case Frequency.BANDWIDTHTYPES.NARROW
                                bwstr = "N"
                            Case Frequency.BANDWIDTHTYPES.MIDBAND
                                bwstr = "?" 'future
                            Case Frequency.BANDWIDTHTYPES.WIDE
                                bwstr = "W"
                        End Select
                        FreqTree.Nodes(ch1).Nodes(2).Text = bwstr
                        FreqTree.Nodes(ch1).Nodes(2).ImageIndex = FreqTree.ImageList.Images.IndexOfKey(IMG_BANDWIDTH)
                        FreqTree.Nodes(ch1).Nodes(2).SelectedImageIndex = FreqTree.ImageList.Images.IndexOfKey(IMG_BANDWIDTH)
                        FreqTree.Nodes(ch1).Nodes(2).Checked = False
                    End If

                    ' Runs for each added node, so the tree ends collapsed except for the first
                    ' channel.
                    FreqTree.CollapseAll()
                    FreqTree.Nodes(0).Expand()

                End If

              
                FreqTree.Nodes(ch1).Nodes(0).ContextMenuStrip = FreqCMS
                FreqTree.Nodes(ch1).Nodes(1).ContextMenuStrip = FreqCMS
                ' Only nodes that have a BW child get the bandwidth menu.
                If FreqTree.Nodes(ch1).Nodes.Count > 2 Then FreqTree.Nodes(ch1).Nodes(2).ContextMenuStrip = BandwidthCMS
            Next

            FreqCMS.Items.Add("Enter Frequency")
            FreqCMS.Enabled = True
            FreqTree.CausesValidation = True

            BandwidthCMS.Items.Add("Wide (25kHz)")
            BandwidthCMS.Items.Add("Narrow (12.5kHz)")
            BandwidthCMS.Enabled = True

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Creates the separate terminal window on first use and shows it on every double-click.
    ''' </summary>
    Private Sub TerminalWindow_MouseDoubleClick(ByVal sender As Object, ByVal e As Object) Handles TerminalWindow.MouseDoubleClick
        Try
            If MyTerminal Is Nothing Then
                MyTerminal = New TerminalForm
                
            End If
            MyTerminal.Show()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub WPLPrefix_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles WPLPrefix.KeyPress
        Update5.Checked = True
    End Sub

    Private Sub WPLPrefix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WPLPrefix.TextChanged
        Update5.Checked = True
    End Sub

    Private Sub VersionBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersionBox.TextChanged

    End Sub

    Private Sub InteractionTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InteractionTab.Click
        UpdateTestSettings()
    End Sub

    ''' <summary>
    ''' Ctrl+double-click toggles the factory controls, and the FactoryFunctions flag always follows
    ''' the box's visibility.
    ''' </summary>
    Private Sub InteractionTab_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InteractionTab.DoubleClick
        If My.Computer.Keyboard.CtrlKeyDown Then
            If FactoryBox.Visible = True Then
                FactoryFunctions = False
                FactoryBox.Visible = False

            Else
                FactoryFunctions = True
                FactoryBox.Visible = True

            End If

        End If
    End Sub


    ''' <summary>
    ''' The three test-transmit buttons send ATTD, each with a different argument. Each marks the
    ''' radio as transmitting and turns the unkey button red, and each does so only while the pipe
    ''' is connected.
    ''' </summary>
    Private Sub TXRandomButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXRandomButton.Click
        If MyCommPipe.Connected Then
            PutInCommandQueue("ATTD", "1")
            RadioIsTransmitting = True
            UnkeyButton.BackColor = System.Drawing.Color.Red
        End If
    End Sub

    Private Sub CWbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CWbutton.Click
        If MyCommPipe.Connected Then
            PutInCommandQueue("ATTD", "7")
            RadioIsTransmitting = True
            UnkeyButton.BackColor = System.Drawing.Color.Red
        End If

    End Sub

    Private Sub TXsquarebutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXsquarebutton.Click
        If MyCommPipe.Connected Then
            PutInCommandQueue("ATTD", "3")
            RadioIsTransmitting = True
            UnkeyButton.BackColor = System.Drawing.Color.Red

        End If
    End Sub

    ''' <summary>
    ''' Writes two bare carriage returns to the radio and restores the unkey button's colour by
    ''' copying it from another button.
    ''' </summary>
    Private Sub UnkeyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnkeyButton.Click
        If MyCommPipe.Connected Then
            MyCommPipe.Write("" + vbCr)
            MyCommPipe.Write("" + vbCr)
            RadioIsTransmitting = False
            UnkeyButton.BackColor = TXsquarebutton.BackColor
        End If
    End Sub

    ''' <summary>
    ''' Test channels are 1-based, so channel n reads tree node n-1. When the channel is beyond the
    ''' tree, the method returns with the RX/TX labels unchanged. The preset buttons show the RX
    ''' frequencies of channels 1 to 3, and channels 4 and 5 are added only when five nodes exist.
    ''' </summary>
    Sub UpdateTestSettings()
        TestChannel.Minimum = ChannelNumber.Minimum
        TestChannel.Maximum = ChannelNumber.Maximum
        Dim chnum As Integer = System.Convert.ToInt32(TestChannel.Value)
        If chnum > FreqTree.Nodes.Count Then Exit Sub

        If FreqTree.Nodes.Count >= chnum Then
            RXfreq.Text = "RX  " & FreqTree.Nodes(chnum - 1).Nodes(0).Text
            TXfreq.Text = "TX  " & FreqTree.Nodes(chnum - 1).Nodes(1).Text
        Else
            RXfreq.Text = "RX  undefined"
            TXfreq.Text = "TX  undefined"
        End If

        Try

            If FreqTree.Nodes.Count >= 3 Then

                LowButton.Text = FreqTree.Nodes(0).Nodes(0).Text
                MidButton.Text = FreqTree.Nodes(1).Nodes(0).Text
                UpperButton.Text = FreqTree.Nodes(2).Nodes(0).Text
            Else
                LowButton.Text = ""
                MidButton.Text = ""
                UpperButton.Text = ""
            End If

            If FreqTree.Nodes.Count >= 5 Then

                CH4button.Text = FreqTree.Nodes(3).Nodes(0).Text
                Ch5button.Text = FreqTree.Nodes(4).Nodes(0).Text

            Else
                CH4button.Text = ""
                Ch5button.Text = ""
            End If

        Catch ex As Exception

        End Try

    End Sub
    Private Sub TestChannel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestChannel.ValueChanged
        Dim channelnumber As Integer = System.Convert.ToInt32(TestChannel.Value)
        ' A value below 1, or 99 and above, is treated as channel 1, which also picks the
        ' highlighted button.
        If (channelnumber < 1) Or (channelnumber >= 99) Then
            channelnumber = 1
        End If
        LowButton.BackColor = Color.White
        MidButton.BackColor = Color.White
        UpperButton.BackColor = Color.White
        CH4button.BackColor = Color.White
        Ch5button.BackColor = Color.White

        Select Case channelnumber
            Case 1
                LowButton.BackColor = Color.Azure
            Case 2
                MidButton.BackColor = Color.Azure
            Case 3
                UpperButton.BackColor = Color.Azure
            Case 4
                CH4button.BackColor = Color.Azure
            Case 5
                Ch5button.BackColor = Color.Azure
            Case Else

        End Select

        Try
            TerminalWindow.Text = ""
            MyTerminal.Clear()
            UpdateTestSettings()
            ' The TX label is "TX  " followed by the frequency, so Substring(3) keeps one leading
            ' space. Example: "TX  450.125" gives " 450.125", which IsNumeric and ToSingle accept
            ' as 450.125.
            If TXfreq.Text.Length > 4 Then
                Dim xx As String = TXfreq.Text.Substring(3)
                If MyCommPipe.Connected Then
                    ' The channel is sent to the radio before the range check and regardless of
                    ' its result.
                    PutInCommandQueue("ATHP", channelnumber.ToString)
                    PutInCommandQueue("ATFX", channelnumber.ToString)
                End If
                If (xx.Length >= 3) And IsNumeric(xx) Then
                    Dim RFtoTest As Single = System.Convert.ToSingle(xx)
                    ' A frequency outside the model's band limits turns the range text red. A
                    ' value within them turns it black again.
                    If (RFtoTest < CurrentRadio.LowerBandFreq.IntValue) Or (RFtoTest > CurrentRadio.UpperBandFreq.IntValue) Then
                        FreqRangeText.ForeColor = Color.Red
                    Else
                        FreqRangeText.ForeColor = Color.Black
                    End If
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub


    
End Class
