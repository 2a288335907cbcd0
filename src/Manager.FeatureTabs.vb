' Fills a radio configuration form from a model of the radio's features and reacts to the user's
' edits. Small event handlers tick the Update4, Update6 or Update7 check boxes so that a later
' write knows which setting groups changed. BuildFeatureTabs takes one model and sets the value,
' visibility and enabled state of each control group from it. It also stores TrigCLBs,
' TotalRepeaterEntries and CommandModeTimeout in fields that the rest of the form reads.
' InitializeRadioList rebuilds the list of known models, and a menu handler runs the three
' firmware-file steps.
Imports System.IO.Ports


Partial Public Class Manager
    Inherits System.Windows.Forms.Form

#Region "User Generated Events"
    ''' <summary>
    ''' Changing the slot number marks the group that Update6 stands for as needing to be written.
    ''' Nothing is sent to the radio here.
    ''' </summary>
    Private Sub SlotNumber_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlotNumber.ValueChanged
        Update6.Checked = True
    End Sub

    ''' <summary>
    ''' Each width and SM option handler only ticks Update4, so any of them marks the same setting
    ''' group as changed.
    ''' </summary>
    Private Sub WideButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub

    Private Sub AdvancedLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvancedLabel.Click
        DefaultValues.Show()
    End Sub

    Private Sub SM0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub

    Private Sub SM1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub

    Private Sub SM2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub

    Private Sub SM4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub

    ''' <summary>
    ''' Editing the key phrase marks the group that Update7 stands for.
    ''' </summary>
    Private Sub KeyPhrase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update7.Checked = True
    End Sub

    Private Sub RepeaterGroup_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepeaterGroup.Enter

    End Sub

    Private Sub Update6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Update6.CheckedChanged

    End Sub

    Private Sub Label38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label38.Click

    End Sub

    Private Sub Label39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label39.Click

    End Sub

    ''' <summary>
    ''' Lists this computer's IPv4 interfaces in a message box, one per line after a count line. An
    ''' empty list still shows the count line with zero.
    ''' </summary>
    Private Sub MyIPAddressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyIPAddressToolStripMenuItem.Click
        Dim st As String = ""
        ' The message lists the count first, then one address per line.
        Dim alist As ArrayList = TelnetClient.FindMyIPv4List
        st = "Interface count:" + alist.Count.ToString + vbCrLf

        For Each entry As String In alist
            st = st + entry + vbCrLf
        Next

        MsgBox(st)

    End Sub
#End Region


    ''' <summary>
    ''' Reads every feature block of the model and loads it into the matching control. Each
    ''' initializer's return value drives the visibility of the control's caption, so captions
    ''' follow the controls they describe. A block that is Nothing disables or hides its group. The
    ''' method ends by returning the tab control to the tab that was selected before it ran.
    ''' </summary>
    Public Sub BuildFeatureTabs(ByVal Rad As TornetoModel)

        Dim SelectedIndex As Integer
        Dim ShowBits As Boolean

        ' The current tab index is saved here so the last steps can restore it after the tabs are
        ' shown or hidden.
        SelectedIndex = Interaction.SelectedIndex
        ' And does not short-circuit, so both parts are evaluated. The version box turns green
        ' only when the firmware version string is non-blank after trimming and passes the minimum
        ' boot revision check. A version of "   " gives a white box.
        ShowBits = VersionIsAtLeast(CurrentRadio.FirmwareVersion.Value, CurrentRadio.MinBootRev) And CurrentRadio.FirmwareVersion.Value.Trim.Count > 0
        If ShowBits Then
            VersionBox.BackColor = Color.LightGreen
        Else
            VersionBox.BackColor = Color.White
        End If


        '*********************************************************************************
        'BASIC fields
        ' The label's visibility comes from the return value of the initializer.
        MYIDlabel.Visible = InitializeHexTextBox(MyIDBox, Rad.MyID)

        TOIDlabel.Visible = InitializeHexTextBox(TOIDbox, Rad.TOID)

        AddrMaskLabel.Visible = InitializeHexTextBox(AddrMask, Rad.IDMask)

        ListenIDlabel.Visible = InitializeHexTextBox(ListenAddr, Rad.ListenID)


        'Advanced Group
        '*******************************************************************************
        InitializeCheckboxFeature(BCLcheck, Rad.GetFeature("ATBC"), False)
        InitializeCheckboxFeature(HW_Flow_Control, Rad.GetFeature("ATCH"), False)

        RemoteAccessCheck.Visible = InitializeCheckboxFeature(RemoteAccessCheck, Rad.GetFeature("ATRV"), True)
        InitializeCheckboxFeature(DataMuteCheck, Rad.GetFeature("DATAMUTE"), False)


        CarrDetLabel.Visible = InitializeUpDnIntFeature(CarrDetectLevel, Rad.CDthreshold)
        MaxPacketLabel.Visible = InitializeUpDnIntFeature(MaxPacket, Rad.MaxPacketSize)



        'Channel and Freq group
        '*********************************************************************************
        InitializeCheckboxFeature(BCLcheck, Rad.BusyChanLock, False)
        InitializeCheckboxFeature(RemoteAccessCheck, Rad.RemoteAccess, True)


        ' The checks are nested so that Count is never read on a Nothing list. Only the first
        ' port, index 0, feeds the serial controls.
        If Not (Rad.ComPorts Is Nothing) Then
            If (Rad.ComPorts.Count > 0) Then

                SerialPortGroup.Enabled = True
                SerialPortGroup.Visible = True
                With Rad.ComPorts(0)

                    SerialBaudLabel.Visible = InitializeDropCombo(Serial1BaudList, .BaudRate)    '10-13-2010
                    ParityLabel.Visible = InitializeDropCombo(ComParity, .Parity)

                    InitializeCheckboxFeature(HW_Flow_Control, .HardwareFlowControl, False)
                    InitializeCheckboxFeature(CharEcho, .Echo, False)
                    SerTimeoutLabel.Visible = InitializeUpDnIntFeature(SerTimeout, .Timeout)
                    SerTimeoutUnits.Visible = SerTimeoutLabel.Visible

                    DataBitsLabel.Visible = InitializeUpDnIntFeature(NumDataBits, .NumDataBits)
                    StopBitsLabel.Visible = InitializeUpDnIntFeature(StopBitsUD, .StopBits)
                    CDoperationLabel.Visible = InitializeDropCombo(CDoperationCombo, Rad.ComPorts(0).CDOperation)
                    Label13.Visible = InitializeUpDnIntFeature(CTSthresholdUD, Rad.ComPorts(0).CTSthreshold)
                    CTSthrLabel.Visible = Label13.Visible      '10-13-10
                    IOModeLabel.Visible = InitializeDropCombo(IOModeCombo, Rad.ComPorts(0).IOmode)

                End With
            Else
                ' With an empty port list the group is disabled but keeps its current visibility.
                SerialPortGroup.Enabled = False

            End If
        End If

        ' The channel selector is loaded without a caption, so its return value is not used.
        InitializeUpDnIntFeature(ChannelNumber, Rad.Channel)


        ' The model number only positions the combo box on the matching entry. It adds no items.
        PositionCombo(ModelNumBox, Rad.ModelNumber.Value)
        OTAlabel.Visible = InitializeDropCombo(OTABaudList, Rad.OTAbaud)

        OTAlabel.Visible = OTABaudList.Visible                           ' 10-13-2010 

        EncryptionLabel.Visible = InitializeDropCombo(EncryptionDD, Rad.Crypto)
        LEDlabel.Visible = InitializeDropCombo(LEDcombo, Rad.LEDmodes)
        SleepModeLabel.Visible = InitializeDropCombo(SleepModeListBox, Rad.SleepModes)
        POlabel.Visible = InitializeUpDnIntFeature(PowerOutputSetting, Rad.RFpowerSetting)


        '*********************************************************************************
        GroupLabel.Visible = InitializeUpDnIntFeature(GroupNum, Rad.GroupNumber)

        ' TotalRepeaterEntries is 0 when the model has no repeater block. Otherwise it is the
        ' number of table entries, which can also be 0.
        If Not (Rad.Repeater Is Nothing) Then
            TotalRepeaterEntries = Rad.Repeater.TableEntries.Count
        Else
            TotalRepeaterEntries = 0
        End If

        SetCheckboxBinFeature(RepeatEnable, Rad.RepeterEnabled, False)
        SetCheckboxBinFeature(SingleHopCB, Rad.SingleHop, False)
        RptDelayLabel.Visible = InitializeUpDnIntFeature(RepeaterDelayUD, Rad.RepeaterDelay)    '10-13-10


        ' The warning appears only in BASIC view while repeating is on. Expert view never shows
        ' it.
        If (Rad.RepeterEnabled.Value And ProgramOperation = viewMODES.BASIC) Then           '10-18-10
            RepeaterWarningBox.Visible = True
        Else
            RepeaterWarningBox.Visible = False
        End If

        FreqGroup.Enabled = True
        OTAgroup.Enabled = True                                                                 '10/21/10
        AdvancedGroup1.Enabled = True                                                           '10/21/10

        ' The encryption group stays visible either way and is only greyed out when the model has
        ' no crypto feature.
        If Not (Rad.Crypto Is Nothing) Then
            EncryptionGroup.Enabled = True
            EncryptionGroup.Visible = True
        Else
            EncryptionGroup.Enabled = False
            EncryptionGroup.Visible = True
        End If


        ' The tab page, the group box and the OFF button are shown or hidden together, depending
        ' on the personal locator block.
        If Not (Rad.PersonalLocFeatures Is Nothing) Then
            Interaction.TabPages("PLtab").Show()
            PLGroupBox.Enabled = True                                                           '10/19/10
            PLGroupBox.Visible = True                                                           '10/19/10

            InitializeUpDnIntFeature(ManDownTimer, Rad.PersonalLocFeatures.ManDownTime)

            Interaction.TabPages("PLtab").Show()

            OFFbutton.Visible = True


        Else
            Interaction.TabPages("PLtab").Hide()
            Interaction.TabPages("PLtab").Hide()
            PLGroupBox.Visible = False
            PLGroupBox.Enabled = False
            OFFbutton.Visible = False

        End If

        If Not (Rad.Repeater Is Nothing) Then

            ' When Repeater exists but TableEntries is Nothing, none of the repeater controls are
            ' changed here.
            If Not (Rad.Repeater.TableEntries Is Nothing) Then

                RepeatEnable.Checked = Rad.RepeterEnabled.Value
                RepeatEnable.Visible = True
                RepeatEnable.Enabled = True
                RepeaterGrid.Enabled = True

                RepeaterGrid.Visible = (Rad.Repeater.TableEntries.Count > 0)
                RepeaterGrid.Rows.Clear()
                Try
                    If Rad.Repeater.TableEntries.Count > 0 Then
                        ' Each row holds the source entry in column 0 and the destination entry in
                        ' column 1, each built from an ID and its mask. An exception while adding
                        ' rows ends the loop with no message and keeps the rows already added.
                        For k As Integer = 0 To Rad.Repeater.TableEntries.Count - 1
                            Dim ID As String = MakeRepeaterEntry(Rad.Repeater.TableEntries(k).ToID, Rad.Repeater.TableEntries(k).ToMask)
                            Dim From As String = MakeRepeaterEntry(Rad.Repeater.TableEntries(k).FromID, Rad.Repeater.TableEntries(k).FromMask)
                            Dim row() As String = New String(1) {}
                            row(0) = From
                            row(1) = ID
                            RepeaterGrid.Rows.Add(row)
                        Next
                        ' Switching to cell selection and clearing it leaves no row highlighted
                        ' after the refill.
                        RepeaterGrid.SelectionMode = DataGridViewSelectionMode.CellSelect
                        RepeaterGrid.ClearSelection()
                    End If
                Catch ex As Exception

                End Try
            End If
        Else
            RepeaterGrid.Visible = False
            RepeaterGrid.Enabled = False
            RepeatEnable.Visible = False
            RepeatEnable.Enabled = False

        End If


        '*********************************************************************************
        '*********************************************************************************
        BuildFreqTree(Rad)                                                                          '***  10/7/2019   ***
        '*********************************************************************************
        '*********************************************************************************


        If Not (Rad.GPSfeatures Is Nothing) Then
            ' This block depends on GPSmodes. The block that follows depends only on GPSfeatures
            ' and overwrites it. So when GPSfeatures exists but GPSmodes is Nothing, the groups
            ' still end up enabled and visible.
            If Not (Rad.GPSfeatures.GPSmodes Is Nothing) Then
                PositionGroup.Enabled = True                                                        '10-22-10  
                GPSfunctionGroup.Enabled = PositionGroup.Enabled
                GPSmodeGroup.Enabled = PositionGroup.Enabled
                GPSfunctionGroup.Enabled = PositionGroup.Enabled


                PositionGroup.Visible = True                                                        '10-22-10
                GPSmodeGroup.Visible = True
                GPSfunctionGroup.Visible = True

                DigInBox.Visible = True
            Else
                PositionGroup.Enabled = False
                GPSfunctionGroup.Enabled = False
                GPSmodeGroup.Enabled = False
                GPSfunctionGroup.Enabled = False

                PositionGroup.Visible = False
                GPSmodeGroup.Visible = False
                GPSfunctionGroup.Visible = False
                DigInBox.Visible = False
            End If
        Else
            PositionGroup.Enabled = False
            GPSfunctionGroup.Enabled = False
            GPSmodeGroup.Enabled = False
            GPSfunctionGroup.Enabled = False

            PositionGroup.Visible = False                                                           '10-22-10
            GPSmodeGroup.Visible = False
            GPSfunctionGroup.Visible = False
            DigInBox.Visible = False
        End If

        If Not (Rad.GPSfeatures Is Nothing) Then

            PositionGroup.Enabled = True                                                            '10-22-10
            GPSmodeGroup.Enabled = True
            GPSfunctionGroup.Enabled = True

            PositionGroup.Visible = True                                                            '10-22-10
            GPSmodeGroup.Visible = True
            GPSfunctionGroup.Visible = True
            DigInBox.Visible = True

            Interaction.TabPages("GXtab").Show()

            InitializeDropCombo(GPSmode, Rad.GPSfeatures.GPSmodes)

            InitializeTextBox(WPLPrefix, Rad.GPSfeatures.WPTprefix)

            InitializeUpDown(NMEArateUD, Rad.GPSfeatures.NMEArate)                                  '10/8/2019
            InitializeUpDown(TXrateUD, Rad.GPSfeatures.TXrate)                                      '10/8/2019
            InitializeUpDown(IdleRate, Rad.GPSfeatures.IDLErate)                                    '10/8/2019

            InitializeUpDown(ProxTrigger, Rad.GPSfeatures.ProxTrigger)
            ' Each caption copies the visibility that its up-down control received from
            ' InitializeUpDown.
            Label26.Visible = ProxTrigger.Visible

            InitializeUpDown(TrigDXbox, Rad.GPSfeatures.TrigDx)                                     '10/8/2019
            Label24.Visible = TrigDXbox.Visible

            InitializeUpDown(TrigSpeedUD, Rad.GPSfeatures.TrigSpeed)
            Label25.Visible = TrigSpeedUD.Visible

            ' The four input states are rebuilt on every call, so repeated loads do not duplicate
            ' the items. "Unused" is always index 0.
            In0List.Items.Clear()

            In0List.Items.Add("Unused")
            In0List.Items.Add("Active +")
            In0List.Items.Add("Active -")
            In0List.Items.Add("Exception")

            ' TrigCLBs is rebuilt in input order: In0List, then Trig1CLB, then Trig2CLB. With 2
            ' trigger bits the list has two boxes, and Trig2CLB and In2Text are hidden. With 0
            ' bits the list is not rebuilt and keeps its previous contents.
            If Rad.GPSfeatures.TrigBits.Count > 0 Then

                TrigCLBs = New List(Of CheckedListBox)
                TrigCLBs.Clear()

                Dim Tval As CheckedListBox = In0List
                ' Removing the handler before adding it keeps exactly one ItemCheck subscription,
                ' even when this method runs again for another model.
                RemoveHandler Tval.ItemCheck, AddressOf TrigCheckBox_ItemChecked
                AddHandler Tval.ItemCheck, AddressOf TrigCheckBox_ItemChecked
                TrigCLBs.Add(Tval)

                If Rad.GPSfeatures.TrigBits.Count >= 2 Then

                    Tval = Trig1CLB
                    Tval.Visible = True
                    RemoveHandler Tval.ItemCheck, AddressOf TrigCheckBox_ItemChecked
                    AddHandler Tval.ItemCheck, AddressOf TrigCheckBox_ItemChecked
                    TrigCLBs.Add(Tval)
                    In1text.Visible = True

                Else
                    Trig1CLB.Visible = False
                    In1text.Visible = False
                End If

                If Rad.GPSfeatures.TrigBits.Count >= 3 Then

                    Tval = Trig2CLB
                    Tval.Visible = True
                    RemoveHandler Tval.ItemCheck, AddressOf TrigCheckBox_ItemChecked
                    AddHandler Tval.ItemCheck, AddressOf TrigCheckBox_ItemChecked
                    TrigCLBs.Add(Tval)
                    In2Text.Visible = True
                Else
                    Trig2CLB.Visible = False
                    In2Text.Visible = False
                End If

                ShowTrigBitInfo(Rad)
            End If

            InitializeCheckedListFeatures(NMEAListBox, Rad.GPSfeatures.NMEAmask)
        Else
            PositionGroup.Enabled = False
            GPSmodeGroup.Enabled = False
            GPSfunctionGroup.Enabled = False
            DigInBox.Visible = False
            Interaction.TabPages("GXtab").Hide()
        End If

        ' Each TDMA caption follows the result of loading its up-down control. The whole group is
        ' greyed out when the model has no TDMA settings.
        If Not (Rad.TDMAsettings Is Nothing) Then

            TDMAsettings.Enabled = True

            Label17.Visible = InitializeUpDown(SlotTimeBox, Rad.TDMAsettings.SlotTime)
            TDMAtimeLabel.Visible = InitializeUpDown(FrameTime, Rad.TDMAsettings.EpochTime)
            SlotQtyCaption.Visible = InitializeUpDown(SlotQty, Rad.TDMAsettings.SlotQuantity)
            SlotNumLabel.Visible = InitializeUpDown(SlotNumber, Rad.TDMAsettings.SlotNumber)
        Else
            TDMAsettings.Enabled = False
        End If

        ' Runs after every branch above, so these groups are always enabled when the method
        ' returns. SerialPortGroup stays disabled when the model lists no COM ports.
        AdvancedGroup1.Enabled = True
        FreqGroup.Enabled = True
        OTAgroup.Enabled = True
        If Rad.ComPorts Is Nothing OrElse Rad.ComPorts.Count > 0 Then SerialPortGroup.Enabled = True

        ' Both band limits must be above zero. With a lower limit of 0 the band label is hidden
        ' and cleared, and FreqRangeText keeps its earlier text.
        If (CurrentRadio.LowerBandFreq.IntValue > 0 And CurrentRadio.UpperBandFreq.IntValue > 0) Then
            FreqRangeText.Text = "Band: " + CurrentRadio.LowerBandFreq.Value + "MHz - " + CurrentRadio.UpperBandFreq.Value + "MHz"
            FreqRangeText.ForeColor = Color.Black
            BandFreqLabel.Enabled = True
            BandFreqLabel.Visible = True
            BandFreqLabel.Text = CurrentRadio.LowerBandFreq.Value + "-" + CurrentRadio.UpperBandFreq.Value
        Else
            BandFreqLabel.Enabled = False
            BandFreqLabel.Visible = False
            BandFreqLabel.Text = ""
        End If

        If (ProgramOperation = viewMODES.EXPERT) Then

        Else
            ' In non-expert views a mask of "0000" selects receive-all. Any other mask string,
            ' including "0001", selects receive-mine.
            If (Rad.IDMask.Value = "0000") Then
                RXallButton.Checked = True
            Else
                RXmeButton.Checked = True
            End If
        End If

        ' config options
        WMXToolStripMenuItem.Visible = (ProgramOperation = Declarations.viewMODES.EXPERT)
        RepeatCaption.Visible = (ProgramOperation = Declarations.viewMODES.EXPERT)
        RepeaterGrid.Visible = (ProgramOperation = Declarations.viewMODES.EXPERT)
        PingResult.Visible = False
        RXallButton.Visible = (ProgramOperation = Declarations.viewMODES.BASIC)
        RXmeButton.Visible = (ProgramOperation = Declarations.viewMODES.BASIC)
        AddrMask.Visible = Not (ProgramOperation = Declarations.viewMODES.BASIC)
        AddrMaskLabel.Visible = Not (ProgramOperation = Declarations.viewMODES.BASIC)

        If Not (Rad.CommandModeTimeout Is Nothing) Then
            ' The model's value is divided by 1000 and converted with CInt, so 30000 gives 30.
            ' When the model has no timeout, 60 is used.
            CommandModeTimeout = CInt(Rad.CommandModeTimeout.Value / 1000)
        Else
            CommandModeTimeout = 60
        End If

        ' Going to tab 0 and then back to the saved index makes the tab control redraw the current
        ' page with the new visibility. If the saved page was tab 0, the index does not change.
        Interaction.SelectedIndex = 0                                           '10-11-10
        Interaction.Refresh()
        Me.Refresh()
        Interaction.SelectedIndex = SelectedIndex
        Me.Refresh()

    End Sub

    Public Sub InitConfigWindows(ByVal Prod As Integer)

    End Sub

    ''' <summary>
    ''' The list is cleared first, so repeated calls never duplicate models. Each entry is a fresh
    ''' model object filled by its own Model routine, added in a fixed order of six.
    ''' </summary>
    Friend Sub InitializeRadioList()
        Dim Temp As TornetoModel

        MyRadios.Clear()

        Temp = New TornetoModel
        ModelRVM7(Temp)
        MyRadios.Add(Temp)

        Temp = New TornetoModel
        ModelRVM7GX(Temp)
        MyRadios.Add(Temp)

        Temp = New TornetoModel
        ModelSM(Temp)
        MyRadios.Add(Temp)

        Temp = New TornetoModel
        ModelM8(Temp)
        MyRadios.Add(Temp)

        Temp = New TornetoModel
        ModelPL(Temp)
        MyRadios.Add(Temp)

        Temp = New TornetoModel
        ModelPT(Temp)
        MyRadios.Add(Temp)

    End Sub


    ''' <summary>
    ''' The three steps run in order. An exception in any of them skips the rest and is shown.
    ''' </summary>
    Private Sub UpdateFirmwareToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateFirmwareToolStripMenuItem.Click

        Try
            MyFirmwareUpdate.InitializeForms()
            MyFirmwareUpdate.GetFileName()
            MyFirmwareUpdate.ReadBinFromFile()
        Catch ex As Exception
            ' The message shows only the exception text. Steps that finished before the failure
            ' are not undone.
            MsgBox("The firmware file could not be read." & vbCr & ex.Message)
        End Try

    End Sub

End Class
