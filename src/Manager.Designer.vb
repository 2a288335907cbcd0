Partial Class Manager
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("TX Frequency")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("RX Frequency")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Bandwidth")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Channel 1", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3})
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Communications = New System.Windows.Forms.GroupBox
        Me.CB_DTROn = New System.Windows.Forms.CheckBox
        Me.CB_RTSOn = New System.Windows.Forms.CheckBox
        Me.TB_IO_CD = New System.Windows.Forms.Label
        Me.TB_IO_CTS = New System.Windows.Forms.Label
        Me.TB_IO_DSR = New System.Windows.Forms.Label
        Me.ParityCombo = New System.Windows.Forms.ComboBox
        Me.StopUD = New System.Windows.Forms.NumericUpDown
        Me.AutoDetect = New System.Windows.Forms.CheckBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.COMbits = New System.Windows.Forms.NumericUpDown
        Me.ComPortList = New System.Windows.Forms.ComboBox
        Me.COMBaudBox = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ButtonBox = New System.Windows.Forms.GroupBox
        Me.ClearUpdates = New System.Windows.Forms.Button
        Me.RadioStatus = New System.Windows.Forms.Label
        Me.DefaultsButton = New System.Windows.Forms.Button
        Me.StoreAllBut = New System.Windows.Forms.Button
        Me.OnLineButton = New System.Windows.Forms.Button
        Me.DiscoverButton = New System.Windows.Forms.Button
        Me.WriteButton = New System.Windows.Forms.Button
        Me.ReadButton = New System.Windows.Forms.Button
        Me.InfoBox = New System.Windows.Forms.GroupBox
        Me.BandFreqLabel = New System.Windows.Forms.Label
        Me.BandLabel = New System.Windows.Forms.Label
        Me.BandBox = New System.Windows.Forms.TextBox
        Me.ModelNumBox = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.SerialBox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.VersionBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadRadioSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveRadioSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WMXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpdateFirmwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BasicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExpertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MyIPAddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Interaction = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.FreqGroup = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ChannelNumber = New System.Windows.Forms.NumericUpDown
        Me.Update1 = New System.Windows.Forms.CheckBox
        Me.FreqTree = New System.Windows.Forms.TreeView
        Me.SerialPortGroup = New System.Windows.Forms.GroupBox
        Me.CTSthrLabel = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.CTSthresholdUD = New System.Windows.Forms.NumericUpDown
        Me.CharEcho = New System.Windows.Forms.CheckBox
        Me.StopBitsUD = New System.Windows.Forms.NumericUpDown
        Me.SerTimeoutUnits = New System.Windows.Forms.Label
        Me.NumDataBits = New System.Windows.Forms.NumericUpDown
        Me.SerTimeoutLabel = New System.Windows.Forms.Label
        Me.SerTimeout = New System.Windows.Forms.NumericUpDown
        Me.HW_Flow_Control = New System.Windows.Forms.CheckBox
        Me.ParityLabel = New System.Windows.Forms.Label
        Me.DataBitsLabel = New System.Windows.Forms.Label
        Me.StopBitsLabel = New System.Windows.Forms.Label
        Me.ComParity = New System.Windows.Forms.ComboBox
        Me.Update3 = New System.Windows.Forms.CheckBox
        Me.Serial1BaudList = New System.Windows.Forms.ComboBox
        Me.SerialBaudLabel = New System.Windows.Forms.Label
        Me.OTAgroup = New System.Windows.Forms.GroupBox
        Me.ListenIDlabel = New System.Windows.Forms.Label
        Me.ListenAddr = New System.Windows.Forms.MaskedTextBox
        Me.RXmeButton = New System.Windows.Forms.RadioButton
        Me.RXallButton = New System.Windows.Forms.RadioButton
        Me.GroupLabel = New System.Windows.Forms.Label
        Me.GroupNum = New System.Windows.Forms.NumericUpDown
        Me.AddrMaskLabel = New System.Windows.Forms.Label
        Me.AddrMask = New System.Windows.Forms.MaskedTextBox
        Me.TOIDlabel = New System.Windows.Forms.Label
        Me.TOIDbox = New System.Windows.Forms.MaskedTextBox
        Me.BCLcheck = New System.Windows.Forms.CheckBox
        Me.Update2 = New System.Windows.Forms.CheckBox
        Me.MYIDlabel = New System.Windows.Forms.Label
        Me.MyIDBox = New System.Windows.Forms.MaskedTextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.RepeaterGroup = New System.Windows.Forms.GroupBox
        Me.RepeaterWarningBox = New System.Windows.Forms.TextBox
        Me.RptDelayLabel = New System.Windows.Forms.Label
        Me.RepeaterDelayUD = New System.Windows.Forms.NumericUpDown
        Me.SingleHopCB = New System.Windows.Forms.CheckBox
        Me.RepeatCaption = New System.Windows.Forms.Label
        Me.Update9 = New System.Windows.Forms.CheckBox
        Me.RepeaterGrid = New System.Windows.Forms.DataGridView
        Me.SourceID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DestinationID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RepeatEnable = New System.Windows.Forms.CheckBox
        Me.CompileDate = New System.Windows.Forms.Label
        Me.AdvancedGroup1 = New System.Windows.Forms.GroupBox
        Me.CDoperationLabel = New System.Windows.Forms.Label
        Me.CDoperationCombo = New System.Windows.Forms.ComboBox
        Me.CarrDetLabel = New System.Windows.Forms.Label
        Me.CarrDetectLevel = New System.Windows.Forms.NumericUpDown
        Me.IOModeLabel = New System.Windows.Forms.Label
        Me.IOModeCombo = New System.Windows.Forms.ComboBox
        Me.SleepModeLabel = New System.Windows.Forms.Label
        Me.SleepModeListBox = New System.Windows.Forms.ComboBox
        Me.LEDcombo = New System.Windows.Forms.ComboBox
        Me.LEDlabel = New System.Windows.Forms.Label
        Me.OTABaudList = New System.Windows.Forms.ComboBox
        Me.OTAlabel = New System.Windows.Forms.Label
        Me.MaxPacket = New System.Windows.Forms.NumericUpDown
        Me.MaxPacketLabel = New System.Windows.Forms.Label
        Me.RemoteAccessCheck = New System.Windows.Forms.CheckBox
        Me.Update4 = New System.Windows.Forms.CheckBox
        Me.POlabel = New System.Windows.Forms.Label
        Me.PowerOutputSetting = New System.Windows.Forms.NumericUpDown
        Me.GXtab = New System.Windows.Forms.TabPage
        Me.GPSmodeGroup = New System.Windows.Forms.GroupBox
        Me.Update10 = New System.Windows.Forms.CheckBox
        Me.GPSmode = New System.Windows.Forms.ComboBox
        Me.GPSfunctionGroup = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.NMEAListBox = New System.Windows.Forms.CheckedListBox
        Me.NMEAmessageLabel = New System.Windows.Forms.Label
        Me.NMEArateUD = New System.Windows.Forms.NumericUpDown
        Me.Label22 = New System.Windows.Forms.Label
        Me.WPLPrefix = New System.Windows.Forms.TextBox
        Me.Update5 = New System.Windows.Forms.CheckBox
        Me.PositionGroup = New System.Windows.Forms.GroupBox
        Me.DigInBox = New System.Windows.Forms.GroupBox
        Me.In2Text = New System.Windows.Forms.Label
        Me.In1text = New System.Windows.Forms.Label
        Me.Trig2CLB = New System.Windows.Forms.CheckedListBox
        Me.Trig1CLB = New System.Windows.Forms.CheckedListBox
        Me.TrigBitLbl = New System.Windows.Forms.Label
        Me.In0List = New System.Windows.Forms.CheckedListBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.ProxTrigger = New System.Windows.Forms.NumericUpDown
        Me.Label25 = New System.Windows.Forms.Label
        Me.TrigSpeedUD = New System.Windows.Forms.NumericUpDown
        Me.Label24 = New System.Windows.Forms.Label
        Me.TrigDXbox = New System.Windows.Forms.NumericUpDown
        Me.Update8 = New System.Windows.Forms.CheckBox
        Me.TDMAsettings = New System.Windows.Forms.GroupBox
        Me.NoReportWarning = New System.Windows.Forms.Label
        Me.UnitIdText = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.SlotNumLabel = New System.Windows.Forms.Label
        Me.SlotNumber = New System.Windows.Forms.NumericUpDown
        Me.DataMuteCheck = New System.Windows.Forms.CheckBox
        Me.SlotQtyCaption = New System.Windows.Forms.Label
        Me.SlotQty = New System.Windows.Forms.NumericUpDown
        Me.Label23 = New System.Windows.Forms.Label
        Me.IdleRate = New System.Windows.Forms.NumericUpDown
        Me.Update6 = New System.Windows.Forms.CheckBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.TXrateUD = New System.Windows.Forms.NumericUpDown
        Me.TDMAtimeLabel = New System.Windows.Forms.Label
        Me.FrameTime = New System.Windows.Forms.NumericUpDown
        Me.Label17 = New System.Windows.Forms.Label
        Me.SlotTimeBox = New System.Windows.Forms.NumericUpDown
        Me.PLtab = New System.Windows.Forms.TabPage
        Me.PLGroupBox = New System.Windows.Forms.GroupBox
        Me.OFFbutton = New System.Windows.Forms.Button
        Me.ManDownGroup = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.ManDownEnabled = New System.Windows.Forms.CheckBox
        Me.UpdatePL1 = New System.Windows.Forms.CheckBox
        Me.ManDownTimer = New System.Windows.Forms.NumericUpDown
        Me.SecurityTab = New System.Windows.Forms.TabPage
        Me.EncryptionGroup = New System.Windows.Forms.GroupBox
        Me.EncryptionLabel = New System.Windows.Forms.Label
        Me.EncryptionDD = New System.Windows.Forms.ComboBox
        Me.Update7 = New System.Windows.Forms.CheckBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.KeyPhrase = New System.Windows.Forms.TextBox
        Me.InteractionTab = New System.Windows.Forms.TabPage
        Me.PingGroupBox = New System.Windows.Forms.GroupBox
        Me.PingResult = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.PingIDbox = New System.Windows.Forms.MaskedTextBox
        Me.PingButton = New System.Windows.Forms.Button
        Me.BandScopeButton = New System.Windows.Forms.Button
        Me.FactoryBox = New System.Windows.Forms.GroupBox
        Me.TXPreambleButton = New System.Windows.Forms.Button
        Me.ConfigFileText = New System.Windows.Forms.Label
        Me.TechTableButton = New System.Windows.Forms.Button
        Me.FreqRangeText = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.RadioTypeBox = New System.Windows.Forms.TextBox
        Me.Minus100dBmButton = New System.Windows.Forms.Button
        Me.Minus70dBmButton = New System.Windows.Forms.Button
        Me.Label40 = New System.Windows.Forms.Label
        Me.RSSIval = New System.Windows.Forms.TextBox
        Me.PO100Button = New System.Windows.Forms.Button
        Me.PO10Button = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.PowerCalibration = New System.Windows.Forms.NumericUpDown
        Me.Label39 = New System.Windows.Forms.Label
        Me.CarrierDetectThreshold = New System.Windows.Forms.NumericUpDown
        Me.ATSVbutton = New System.Windows.Forms.Button
        Me.Label38 = New System.Windows.Forms.Label
        Me.modulation = New System.Windows.Forms.NumericUpDown
        Me.Label37 = New System.Windows.Forms.Label
        Me.FreqOffset = New System.Windows.Forms.NumericUpDown
        Me.FactoryReadButton = New System.Windows.Forms.Button
        Me.LowBalance = New System.Windows.Forms.NumericUpDown
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.HighBalance = New System.Windows.Forms.NumericUpDown
        Me.Label34 = New System.Windows.Forms.Label
        Me.Balance = New System.Windows.Forms.NumericUpDown
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Ch5button = New System.Windows.Forms.Button
        Me.CH4button = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.SendAllButton = New System.Windows.Forms.Button
        Me.UpperButton = New System.Windows.Forms.Button
        Me.RXfreq = New System.Windows.Forms.Label
        Me.MidButton = New System.Windows.Forms.Button
        Me.TXfreq = New System.Windows.Forms.Label
        Me.LowButton = New System.Windows.Forms.Button
        Me.TestChannel = New System.Windows.Forms.NumericUpDown
        Me.UnkeyButton = New System.Windows.Forms.Button
        Me.TXsquarebutton = New System.Windows.Forms.Button
        Me.CWbutton = New System.Windows.Forms.Button
        Me.TXRandomButton = New System.Windows.Forms.Button
        Me.AdvancedLabel = New System.Windows.Forms.Label
        Me.RetrieveGroup = New System.Windows.Forms.GroupBox
        Me.GPSStatisticsButton = New System.Windows.Forms.Button
        Me.EventCountersButton = New System.Windows.Forms.Button
        Me.BasicStatisticsButton = New System.Windows.Forms.Button
        Me.StatusGroupBox = New System.Windows.Forms.GroupBox
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar
        Me.StatusTextTop = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.BERTtimer = New System.Windows.Forms.Timer(Me.components)
        Me.QueueSize = New System.Windows.Forms.Label
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadSetupMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveSetupMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WMXMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpdateFirmwareMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BasicMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExpertMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MyIPAddressMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DisplayParserTSMI = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpContentsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.TimeLabel = New System.Windows.Forms.Label
        Me.TerminalWindow = New UILibrary.ShellControl
        Me.Communications.SuspendLayout()
        CType(Me.StopUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.COMbits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonBox.SuspendLayout()
        Me.InfoBox.SuspendLayout()
        Me.Interaction.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.FreqGroup.SuspendLayout()
        CType(Me.ChannelNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SerialPortGroup.SuspendLayout()
        CType(Me.CTSthresholdUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StopBitsUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumDataBits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SerTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OTAgroup.SuspendLayout()
        CType(Me.GroupNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.RepeaterGroup.SuspendLayout()
        CType(Me.RepeaterDelayUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepeaterGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AdvancedGroup1.SuspendLayout()
        CType(Me.CarrDetectLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxPacket, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PowerOutputSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GXtab.SuspendLayout()
        Me.GPSmodeGroup.SuspendLayout()
        Me.GPSfunctionGroup.SuspendLayout()
        CType(Me.NMEArateUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PositionGroup.SuspendLayout()
        Me.DigInBox.SuspendLayout()
        CType(Me.ProxTrigger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrigSpeedUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrigDXbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TDMAsettings.SuspendLayout()
        CType(Me.SlotNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SlotQty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IdleRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXrateUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FrameTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SlotTimeBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PLtab.SuspendLayout()
        Me.PLGroupBox.SuspendLayout()
        Me.ManDownGroup.SuspendLayout()
        CType(Me.ManDownTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecurityTab.SuspendLayout()
        Me.EncryptionGroup.SuspendLayout()
        Me.InteractionTab.SuspendLayout()
        Me.PingGroupBox.SuspendLayout()
        Me.FactoryBox.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PowerCalibration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarrierDetectThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.modulation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LowBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HighBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Balance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TestChannel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RetrieveGroup.SuspendLayout()
        Me.StatusGroupBox.SuspendLayout()
        Me.MenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'Communications
        '
        Me.Communications.Controls.Add(Me.CB_DTROn)
        Me.Communications.Controls.Add(Me.CB_RTSOn)
        Me.Communications.Controls.Add(Me.TB_IO_CD)
        Me.Communications.Controls.Add(Me.TB_IO_CTS)
        Me.Communications.Controls.Add(Me.TB_IO_DSR)
        Me.Communications.Controls.Add(Me.ParityCombo)
        Me.Communications.Controls.Add(Me.StopUD)
        Me.Communications.Controls.Add(Me.AutoDetect)
        Me.Communications.Controls.Add(Me.Label30)
        Me.Communications.Controls.Add(Me.COMbits)
        Me.Communications.Controls.Add(Me.ComPortList)
        Me.Communications.Controls.Add(Me.COMBaudBox)
        Me.Communications.Controls.Add(Me.Label5)
        Me.Communications.Controls.Add(Me.Label4)
        Me.HelpProvider1.SetHelpKeyword(Me.Communications, "COM Port")
        Me.HelpProvider1.SetHelpNavigator(Me.Communications, System.Windows.Forms.HelpNavigator.Index)
        Me.Communications.Location = New System.Drawing.Point(7, 489)
        Me.Communications.Name = "Communications"
        Me.HelpProvider1.SetShowHelp(Me.Communications, True)
        Me.Communications.Size = New System.Drawing.Size(426, 78)
        Me.Communications.TabIndex = 4
        Me.Communications.TabStop = False
        Me.Communications.Text = "PC Communications to Radio"
        '
        'CB_DTROn
        '
        Me.CB_DTROn.AutoSize = True
        Me.CB_DTROn.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_DTROn.Location = New System.Drawing.Point(6, 49)
        Me.CB_DTROn.Name = "CB_DTROn"
        Me.CB_DTROn.Size = New System.Drawing.Size(43, 16)
        Me.CB_DTROn.TabIndex = 39
        Me.CB_DTROn.Text = "DTR"
        Me.CB_DTROn.UseVisualStyleBackColor = True
        '
        'CB_RTSOn
        '
        Me.CB_RTSOn.AutoSize = True
        Me.CB_RTSOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_RTSOn.Location = New System.Drawing.Point(6, 31)
        Me.CB_RTSOn.Name = "CB_RTSOn"
        Me.CB_RTSOn.Size = New System.Drawing.Size(42, 16)
        Me.CB_RTSOn.TabIndex = 38
        Me.CB_RTSOn.Text = "RTS"
        Me.CB_RTSOn.UseVisualStyleBackColor = True
        '
        'TB_IO_CD
        '
        Me.TB_IO_CD.BackColor = System.Drawing.Color.Gray
        Me.TB_IO_CD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_IO_CD.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_IO_CD.ForeColor = System.Drawing.Color.White
        Me.TB_IO_CD.Location = New System.Drawing.Point(148, 58)
        Me.TB_IO_CD.Margin = New System.Windows.Forms.Padding(1)
        Me.TB_IO_CD.Name = "TB_IO_CD"
        Me.TB_IO_CD.Size = New System.Drawing.Size(27, 15)
        Me.TB_IO_CD.TabIndex = 37
        Me.TB_IO_CD.Text = "CD"
        Me.TB_IO_CD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_IO_CTS
        '
        Me.TB_IO_CTS.BackColor = System.Drawing.Color.Gray
        Me.TB_IO_CTS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_IO_CTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_IO_CTS.ForeColor = System.Drawing.Color.White
        Me.TB_IO_CTS.Location = New System.Drawing.Point(115, 58)
        Me.TB_IO_CTS.Margin = New System.Windows.Forms.Padding(1)
        Me.TB_IO_CTS.Name = "TB_IO_CTS"
        Me.TB_IO_CTS.Size = New System.Drawing.Size(27, 15)
        Me.TB_IO_CTS.TabIndex = 36
        Me.TB_IO_CTS.Text = "CTS"
        Me.TB_IO_CTS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_IO_DSR
        '
        Me.TB_IO_DSR.BackColor = System.Drawing.Color.Gray
        Me.TB_IO_DSR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_IO_DSR.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_IO_DSR.ForeColor = System.Drawing.Color.White
        Me.TB_IO_DSR.Location = New System.Drawing.Point(82, 58)
        Me.TB_IO_DSR.Margin = New System.Windows.Forms.Padding(1)
        Me.TB_IO_DSR.Name = "TB_IO_DSR"
        Me.TB_IO_DSR.Size = New System.Drawing.Size(27, 15)
        Me.TB_IO_DSR.TabIndex = 33
        Me.TB_IO_DSR.Text = "DSR"
        Me.TB_IO_DSR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ParityCombo
        '
        Me.ParityCombo.FormattingEnabled = True
        Me.ParityCombo.Location = New System.Drawing.Point(379, 47)
        Me.ParityCombo.Name = "ParityCombo"
        Me.ParityCombo.Size = New System.Drawing.Size(43, 23)
        Me.ParityCombo.TabIndex = 35
        Me.ParityCombo.TabStop = False
        '
        'StopUD
        '
        Me.StopUD.Location = New System.Drawing.Point(379, 20)
        Me.StopUD.Name = "StopUD"
        Me.StopUD.Size = New System.Drawing.Size(34, 21)
        Me.StopUD.TabIndex = 34
        Me.StopUD.TabStop = False
        '
        'AutoDetect
        '
        Me.AutoDetect.AutoSize = True
        Me.AutoDetect.Location = New System.Drawing.Point(202, 53)
        Me.AutoDetect.Name = "AutoDetect"
        Me.AutoDetect.Size = New System.Drawing.Size(83, 17)
        Me.AutoDetect.TabIndex = 29
        Me.AutoDetect.Text = "Auto Detect"
        Me.AutoDetect.UseVisualStyleBackColor = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(297, 11)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(27, 15)
        Me.Label30.TabIndex = 28
        Me.Label30.Text = "Bits"
        '
        'COMbits
        '
        Me.COMbits.Location = New System.Drawing.Point(289, 32)
        Me.COMbits.Name = "COMbits"
        Me.COMbits.Size = New System.Drawing.Size(61, 21)
        Me.COMbits.TabIndex = 27
        Me.COMbits.TabStop = False
        '
        'ComPortList
        '
        Me.ComPortList.FormattingEnabled = True
        Me.ComPortList.Location = New System.Drawing.Point(81, 32)
        Me.ComPortList.Name = "ComPortList"
        Me.ComPortList.Size = New System.Drawing.Size(95, 23)
        Me.ComPortList.TabIndex = 10
        Me.ComPortList.TabStop = False
        '
        'COMBaudBox
        '
        Me.COMBaudBox.FormattingEnabled = True
        Me.COMBaudBox.Location = New System.Drawing.Point(182, 31)
        Me.COMBaudBox.Name = "COMBaudBox"
        Me.COMBaudBox.Size = New System.Drawing.Size(100, 23)
        Me.COMBaudBox.TabIndex = 9
        Me.COMBaudBox.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(194, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Baud Rate"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(91, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Connection"
        '
        'ButtonBox
        '
        Me.ButtonBox.Controls.Add(Me.ClearUpdates)
        Me.ButtonBox.Controls.Add(Me.RadioStatus)
        Me.ButtonBox.Controls.Add(Me.DefaultsButton)
        Me.ButtonBox.Controls.Add(Me.StoreAllBut)
        Me.ButtonBox.Controls.Add(Me.OnLineButton)
        Me.ButtonBox.Controls.Add(Me.DiscoverButton)
        Me.ButtonBox.Controls.Add(Me.WriteButton)
        Me.ButtonBox.Controls.Add(Me.ReadButton)
        Me.HelpProvider1.SetHelpKeyword(Me.ButtonBox, "Radio Communications")
        Me.HelpProvider1.SetHelpNavigator(Me.ButtonBox, System.Windows.Forms.HelpNavigator.Index)
        Me.ButtonBox.Location = New System.Drawing.Point(8, 381)
        Me.ButtonBox.Name = "ButtonBox"
        Me.HelpProvider1.SetShowHelp(Me.ButtonBox, True)
        Me.ButtonBox.Size = New System.Drawing.Size(425, 111)
        Me.ButtonBox.TabIndex = 4
        Me.ButtonBox.TabStop = False
        Me.ButtonBox.Text = "Radio Transfer"
        '
        'ClearUpdates
        '
        Me.HelpProvider1.SetHelpKeyword(Me.ClearUpdates, "Clear Updates")
        Me.ClearUpdates.Location = New System.Drawing.Point(218, 61)
        Me.ClearUpdates.Name = "ClearUpdates"
        Me.HelpProvider1.SetShowHelp(Me.ClearUpdates, True)
        Me.ClearUpdates.Size = New System.Drawing.Size(100, 28)
        Me.ClearUpdates.TabIndex = 10
        Me.ClearUpdates.Text = "Clear Updates"
        Me.ClearUpdates.UseVisualStyleBackColor = True
        '
        'RadioStatus
        '
        Me.RadioStatus.AutoSize = True
        Me.RadioStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioStatus.Location = New System.Drawing.Point(20, 91)
        Me.RadioStatus.Name = "RadioStatus"
        Me.RadioStatus.Size = New System.Drawing.Size(45, 13)
        Me.RadioStatus.TabIndex = 9
        Me.RadioStatus.Text = "Label34"
        '
        'DefaultsButton
        '
        Me.HelpProvider1.SetHelpKeyword(Me.DefaultsButton, "Defaults")
        Me.HelpProvider1.SetHelpNavigator(Me.DefaultsButton, System.Windows.Forms.HelpNavigator.Index)
        Me.DefaultsButton.Location = New System.Drawing.Point(325, 62)
        Me.DefaultsButton.Name = "DefaultsButton"
        Me.HelpProvider1.SetShowHelp(Me.DefaultsButton, True)
        Me.DefaultsButton.Size = New System.Drawing.Size(83, 26)
        Me.DefaultsButton.TabIndex = 8
        Me.DefaultsButton.Text = "Defaults"
        Me.DefaultsButton.UseVisualStyleBackColor = True
        '
        'StoreAllBut
        '
        Me.StoreAllBut.Location = New System.Drawing.Point(106, 61)
        Me.StoreAllBut.Name = "StoreAllBut"
        Me.StoreAllBut.Size = New System.Drawing.Size(104, 28)
        Me.StoreAllBut.TabIndex = 5
        Me.StoreAllBut.Text = "Update All"
        Me.StoreAllBut.UseVisualStyleBackColor = True
        '
        'OnLineButton
        '
        Me.HelpProvider1.SetHelpKeyword(Me.OnLineButton, "Disconnect")
        Me.HelpProvider1.SetHelpNavigator(Me.OnLineButton, System.Windows.Forms.HelpNavigator.Index)
        Me.OnLineButton.Location = New System.Drawing.Point(325, 18)
        Me.OnLineButton.Name = "OnLineButton"
        Me.HelpProvider1.SetShowHelp(Me.OnLineButton, True)
        Me.OnLineButton.Size = New System.Drawing.Size(83, 26)
        Me.OnLineButton.TabIndex = 14
        Me.OnLineButton.Text = "Disconnect"
        Me.OnLineButton.UseVisualStyleBackColor = True
        '
        'DiscoverButton
        '
        Me.HelpProvider1.SetHelpKeyword(Me.DiscoverButton, "Discover Radio")
        Me.HelpProvider1.SetHelpNavigator(Me.DiscoverButton, System.Windows.Forms.HelpNavigator.Index)
        Me.DiscoverButton.Location = New System.Drawing.Point(16, 17)
        Me.DiscoverButton.Name = "DiscoverButton"
        Me.HelpProvider1.SetShowHelp(Me.DiscoverButton, True)
        Me.DiscoverButton.Size = New System.Drawing.Size(84, 72)
        Me.DiscoverButton.TabIndex = 1
        Me.DiscoverButton.Text = "Discover Radio"
        Me.DiscoverButton.UseVisualStyleBackColor = True
        '
        'WriteButton
        '
        Me.HelpProvider1.SetHelpKeyword(Me.WriteButton, "Store Updates")
        Me.WriteButton.Location = New System.Drawing.Point(217, 17)
        Me.WriteButton.Name = "WriteButton"
        Me.HelpProvider1.SetShowHelp(Me.WriteButton, True)
        Me.WriteButton.Size = New System.Drawing.Size(101, 40)
        Me.WriteButton.TabIndex = 2
        Me.WriteButton.Text = "Store Updates to Radio"
        Me.WriteButton.UseVisualStyleBackColor = True
        '
        'ReadButton
        '
        Me.HelpProvider1.SetHelpKeyword(Me.ReadButton, "Read Settings")
        Me.HelpProvider1.SetHelpNavigator(Me.ReadButton, System.Windows.Forms.HelpNavigator.Index)
        Me.ReadButton.Location = New System.Drawing.Point(107, 17)
        Me.ReadButton.Name = "ReadButton"
        Me.HelpProvider1.SetShowHelp(Me.ReadButton, True)
        Me.ReadButton.Size = New System.Drawing.Size(103, 40)
        Me.ReadButton.TabIndex = 1
        Me.ReadButton.Text = "Read Settings From Radio"
        Me.ReadButton.UseVisualStyleBackColor = True
        '
        'InfoBox
        '
        Me.InfoBox.BackColor = System.Drawing.SystemColors.Control
        Me.InfoBox.Controls.Add(Me.BandFreqLabel)
        Me.InfoBox.Controls.Add(Me.BandLabel)
        Me.InfoBox.Controls.Add(Me.BandBox)
        Me.InfoBox.Controls.Add(Me.ModelNumBox)
        Me.InfoBox.Controls.Add(Me.Label6)
        Me.InfoBox.Controls.Add(Me.SerialBox)
        Me.InfoBox.Controls.Add(Me.Label3)
        Me.InfoBox.Controls.Add(Me.VersionBox)
        Me.InfoBox.Controls.Add(Me.Label2)
        Me.InfoBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HelpProvider1.SetHelpKeyword(Me.InfoBox, "Product Information")
        Me.HelpProvider1.SetHelpNavigator(Me.InfoBox, System.Windows.Forms.HelpNavigator.Index)
        Me.InfoBox.Location = New System.Drawing.Point(6, 23)
        Me.InfoBox.Name = "InfoBox"
        Me.HelpProvider1.SetShowHelp(Me.InfoBox, True)
        Me.InfoBox.Size = New System.Drawing.Size(443, 54)
        Me.InfoBox.TabIndex = 6
        Me.InfoBox.TabStop = False
        Me.InfoBox.Text = "Product Info"
        '
        'BandFreqLabel
        '
        Me.BandFreqLabel.AutoSize = True
        Me.BandFreqLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BandFreqLabel.Location = New System.Drawing.Point(383, 14)
        Me.BandFreqLabel.Name = "BandFreqLabel"
        Me.BandFreqLabel.Size = New System.Drawing.Size(31, 9)
        Me.BandFreqLabel.TabIndex = 9
        Me.BandFreqLabel.Text = "Label31"
        '
        'BandLabel
        '
        Me.BandLabel.AutoSize = True
        Me.BandLabel.Location = New System.Drawing.Point(340, 9)
        Me.BandLabel.Name = "BandLabel"
        Me.BandLabel.Size = New System.Drawing.Size(36, 15)
        Me.BandLabel.TabIndex = 8
        Me.BandLabel.Text = "Band"
        '
        'BandBox
        '
        Me.HelpProvider1.SetHelpKeyword(Me.BandBox, "Firmware")
        Me.HelpProvider1.SetHelpNavigator(Me.BandBox, System.Windows.Forms.HelpNavigator.Index)
        Me.HelpProvider1.SetHelpString(Me.BandBox, "")
        Me.BandBox.Location = New System.Drawing.Point(335, 28)
        Me.BandBox.Name = "BandBox"
        Me.BandBox.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.BandBox, True)
        Me.BandBox.Size = New System.Drawing.Size(102, 21)
        Me.BandBox.TabIndex = 7
        Me.BandBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ModelNumBox
        '
        Me.ModelNumBox.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.ModelNumBox, "Model")
        Me.HelpProvider1.SetHelpNavigator(Me.ModelNumBox, System.Windows.Forms.HelpNavigator.Index)
        Me.HelpProvider1.SetHelpString(Me.ModelNumBox, "")
        Me.ModelNumBox.Location = New System.Drawing.Point(9, 28)
        Me.ModelNumBox.Name = "ModelNumBox"
        Me.HelpProvider1.SetShowHelp(Me.ModelNumBox, True)
        Me.ModelNumBox.Size = New System.Drawing.Size(121, 23)
        Me.ModelNumBox.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(210, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 15)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Serial Number"
        '
        'SerialBox
        '
        Me.SerialBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.SerialBox, "Serial Number")
        Me.HelpProvider1.SetHelpNavigator(Me.SerialBox, System.Windows.Forms.HelpNavigator.Index)
        Me.SerialBox.Location = New System.Drawing.Point(204, 28)
        Me.SerialBox.Name = "SerialBox"
        Me.SerialBox.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.SerialBox, True)
        Me.SerialBox.Size = New System.Drawing.Size(125, 22)
        Me.SerialBox.TabIndex = 4
        Me.SerialBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(133, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Firmware"
        '
        'VersionBox
        '
        Me.HelpProvider1.SetHelpKeyword(Me.VersionBox, "Firmware")
        Me.HelpProvider1.SetHelpNavigator(Me.VersionBox, System.Windows.Forms.HelpNavigator.Index)
        Me.HelpProvider1.SetHelpString(Me.VersionBox, "")
        Me.VersionBox.Location = New System.Drawing.Point(136, 29)
        Me.VersionBox.Name = "VersionBox"
        Me.VersionBox.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.VersionBox, True)
        Me.VersionBox.Size = New System.Drawing.Size(59, 21)
        Me.VersionBox.TabIndex = 2
        Me.VersionBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(45, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Model"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadRadioSetupToolStripMenuItem, Me.SaveRadioSetupToolStripMenuItem, Me.WMXToolStripMenuItem, Me.UpdateFirmwareToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'LoadRadioSetupToolStripMenuItem
        '
        Me.LoadRadioSetupToolStripMenuItem.Name = "LoadRadioSetupToolStripMenuItem"
        Me.LoadRadioSetupToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.LoadRadioSetupToolStripMenuItem.Text = "Load Radio Setup"
        '
        'SaveRadioSetupToolStripMenuItem
        '
        Me.SaveRadioSetupToolStripMenuItem.Name = "SaveRadioSetupToolStripMenuItem"
        Me.SaveRadioSetupToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.SaveRadioSetupToolStripMenuItem.Text = "Save Radio Setup"
        '
        'WMXToolStripMenuItem
        '
        Me.WMXToolStripMenuItem.Name = "WMXToolStripMenuItem"
        Me.WMXToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.WMXToolStripMenuItem.Text = "WMX"
        '
        'UpdateFirmwareToolStripMenuItem
        '
        Me.UpdateFirmwareToolStripMenuItem.Name = "UpdateFirmwareToolStripMenuItem"
        Me.UpdateFirmwareToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.UpdateFirmwareToolStripMenuItem.Text = "Update Firmware"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BasicToolStripMenuItem, Me.ExpertToolStripMenuItem, Me.MyIPAddressToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'BasicToolStripMenuItem
        '
        Me.BasicToolStripMenuItem.Name = "BasicToolStripMenuItem"
        Me.BasicToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.BasicToolStripMenuItem.Text = "Basic"
        '
        'ExpertToolStripMenuItem
        '
        Me.ExpertToolStripMenuItem.Name = "ExpertToolStripMenuItem"
        Me.ExpertToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.ExpertToolStripMenuItem.Text = "Expert"
        '
        'MyIPAddressToolStripMenuItem
        '
        Me.MyIPAddressToolStripMenuItem.Name = "MyIPAddressToolStripMenuItem"
        Me.MyIPAddressToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.MyIPAddressToolStripMenuItem.Text = "My IP Address"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.toolStripSeparator5, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.IndexToolStripMenuItem.Text = "&Index"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(119, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'Interaction
        '
        Me.Interaction.Controls.Add(Me.TabPage1)
        Me.Interaction.Controls.Add(Me.TabPage2)
        Me.Interaction.Controls.Add(Me.GXtab)
        Me.Interaction.Controls.Add(Me.PLtab)
        Me.Interaction.Controls.Add(Me.SecurityTab)
        Me.Interaction.Controls.Add(Me.InteractionTab)
        Me.HelpProvider1.SetHelpKeyword(Me.Interaction, "BASIC")
        Me.HelpProvider1.SetHelpNavigator(Me.Interaction, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me.Interaction, "")
        Me.Interaction.Location = New System.Drawing.Point(6, 83)
        Me.Interaction.Name = "Interaction"
        Me.Interaction.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.Interaction, True)
        Me.Interaction.Size = New System.Drawing.Size(795, 297)
        Me.Interaction.TabIndex = 8
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.FreqGroup)
        Me.TabPage1.Controls.Add(Me.SerialPortGroup)
        Me.TabPage1.Controls.Add(Me.OTAgroup)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(787, 269)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Basic Settings"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'FreqGroup
        '
        Me.FreqGroup.Controls.Add(Me.Label1)
        Me.FreqGroup.Controls.Add(Me.ChannelNumber)
        Me.FreqGroup.Controls.Add(Me.Update1)
        Me.FreqGroup.Controls.Add(Me.FreqTree)
        Me.FreqGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqGroup.Location = New System.Drawing.Point(13, 16)
        Me.FreqGroup.Name = "FreqGroup"
        Me.FreqGroup.Size = New System.Drawing.Size(238, 242)
        Me.FreqGroup.TabIndex = 1
        Me.FreqGroup.TabStop = False
        Me.FreqGroup.Text = "Frequencies"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 187)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Selected Channel"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChannelNumber
        '
        Me.ChannelNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.ChannelNumber, "selected channel")
        Me.HelpProvider1.SetHelpNavigator(Me.ChannelNumber, System.Windows.Forms.HelpNavigator.Index)
        Me.ChannelNumber.Location = New System.Drawing.Point(104, 183)
        Me.ChannelNumber.Name = "ChannelNumber"
        Me.HelpProvider1.SetShowHelp(Me.ChannelNumber, True)
        Me.ChannelNumber.Size = New System.Drawing.Size(54, 21)
        Me.ChannelNumber.TabIndex = 2
        '
        'Update1
        '
        Me.Update1.AutoSize = True
        Me.Update1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Update1.Location = New System.Drawing.Point(100, 222)
        Me.Update1.Name = "Update1"
        Me.Update1.Size = New System.Drawing.Size(48, 14)
        Me.Update1.TabIndex = 12
        Me.Update1.TabStop = False
        Me.Update1.Text = "Update"
        Me.Update1.UseVisualStyleBackColor = True
        '
        'FreqTree
        '
        Me.FreqTree.LabelEdit = True
        Me.FreqTree.Location = New System.Drawing.Point(10, 18)
        Me.FreqTree.Name = "FreqTree"
        TreeNode1.Name = "Node1"
        TreeNode1.Text = "TX Frequency"
        TreeNode2.Name = "Node3"
        TreeNode2.Text = "RX Frequency"
        TreeNode3.Name = "Node4"
        TreeNode3.Text = "Bandwidth"
        TreeNode4.Name = "Node0"
        TreeNode4.Text = "Channel 1"
        Me.FreqTree.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode4})
        Me.FreqTree.RightToLeftLayout = True
        Me.FreqTree.Size = New System.Drawing.Size(147, 159)
        Me.FreqTree.TabIndex = 1
        '
        'SerialPortGroup
        '
        Me.SerialPortGroup.Controls.Add(Me.CTSthrLabel)
        Me.SerialPortGroup.Controls.Add(Me.Label13)
        Me.SerialPortGroup.Controls.Add(Me.CTSthresholdUD)
        Me.SerialPortGroup.Controls.Add(Me.CharEcho)
        Me.SerialPortGroup.Controls.Add(Me.StopBitsUD)
        Me.SerialPortGroup.Controls.Add(Me.SerTimeoutUnits)
        Me.SerialPortGroup.Controls.Add(Me.NumDataBits)
        Me.SerialPortGroup.Controls.Add(Me.SerTimeoutLabel)
        Me.SerialPortGroup.Controls.Add(Me.SerTimeout)
        Me.SerialPortGroup.Controls.Add(Me.HW_Flow_Control)
        Me.SerialPortGroup.Controls.Add(Me.ParityLabel)
        Me.SerialPortGroup.Controls.Add(Me.DataBitsLabel)
        Me.SerialPortGroup.Controls.Add(Me.StopBitsLabel)
        Me.SerialPortGroup.Controls.Add(Me.ComParity)
        Me.SerialPortGroup.Controls.Add(Me.Update3)
        Me.SerialPortGroup.Controls.Add(Me.Serial1BaudList)
        Me.SerialPortGroup.Controls.Add(Me.SerialBaudLabel)
        Me.SerialPortGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SerialPortGroup.Location = New System.Drawing.Point(530, 16)
        Me.SerialPortGroup.Name = "SerialPortGroup"
        Me.SerialPortGroup.Size = New System.Drawing.Size(234, 242)
        Me.SerialPortGroup.TabIndex = 3
        Me.SerialPortGroup.TabStop = False
        Me.SerialPortGroup.Text = "Serial Port"
        '
        'CTSthrLabel
        '
        Me.CTSthrLabel.AutoSize = True
        Me.CTSthrLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CTSthrLabel.Location = New System.Drawing.Point(169, 138)
        Me.CTSthrLabel.Name = "CTSthrLabel"
        Me.CTSthrLabel.Size = New System.Drawing.Size(34, 12)
        Me.CTSthrLabel.TabIndex = 31
        Me.CTSthrLabel.Text = "(bytes)"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(75, 155)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(83, 13)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "CTS buffer level"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CTSthresholdUD
        '
        Me.CTSthresholdUD.Location = New System.Drawing.Point(160, 151)
        Me.CTSthresholdUD.Name = "CTSthresholdUD"
        Me.CTSthresholdUD.Size = New System.Drawing.Size(64, 20)
        Me.CTSthresholdUD.TabIndex = 29
        '
        'CharEcho
        '
        Me.CharEcho.AutoSize = True
        Me.CharEcho.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CharEcho.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CharEcho.Location = New System.Drawing.Point(147, 114)
        Me.CharEcho.Name = "CharEcho"
        Me.CharEcho.Size = New System.Drawing.Size(76, 17)
        Me.CharEcho.TabIndex = 28
        Me.CharEcho.Text = "Char Echo"
        Me.CharEcho.UseVisualStyleBackColor = True
        '
        'StopBitsUD
        '
        Me.StopBitsUD.Location = New System.Drawing.Point(187, 47)
        Me.StopBitsUD.Name = "StopBitsUD"
        Me.StopBitsUD.Size = New System.Drawing.Size(37, 20)
        Me.StopBitsUD.TabIndex = 8
        '
        'SerTimeoutUnits
        '
        Me.SerTimeoutUnits.AutoSize = True
        Me.SerTimeoutUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SerTimeoutUnits.Location = New System.Drawing.Point(169, 174)
        Me.SerTimeoutUnits.Name = "SerTimeoutUnits"
        Me.SerTimeoutUnits.Size = New System.Drawing.Size(35, 12)
        Me.SerTimeoutUnits.TabIndex = 27
        Me.SerTimeoutUnits.Text = "(mSec)"
        '
        'NumDataBits
        '
        Me.NumDataBits.Location = New System.Drawing.Point(187, 70)
        Me.NumDataBits.Name = "NumDataBits"
        Me.NumDataBits.Size = New System.Drawing.Size(37, 20)
        Me.NumDataBits.TabIndex = 9
        '
        'SerTimeoutLabel
        '
        Me.SerTimeoutLabel.AutoSize = True
        Me.SerTimeoutLabel.Location = New System.Drawing.Point(56, 191)
        Me.SerTimeoutLabel.Name = "SerTimeoutLabel"
        Me.SerTimeoutLabel.Size = New System.Drawing.Size(97, 13)
        Me.SerTimeoutLabel.TabIndex = 25
        Me.SerTimeoutLabel.Text = "Timeout to start TX"
        Me.SerTimeoutLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SerTimeout
        '
        Me.SerTimeout.Location = New System.Drawing.Point(159, 187)
        Me.SerTimeout.Name = "SerTimeout"
        Me.SerTimeout.Size = New System.Drawing.Size(64, 20)
        Me.SerTimeout.TabIndex = 12
        '
        'HW_Flow_Control
        '
        Me.HW_Flow_Control.AutoSize = True
        Me.HW_Flow_Control.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HW_Flow_Control.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HW_Flow_Control.Location = New System.Drawing.Point(90, 96)
        Me.HW_Flow_Control.Name = "HW_Flow_Control"
        Me.HW_Flow_Control.Size = New System.Drawing.Size(133, 17)
        Me.HW_Flow_Control.TabIndex = 11
        Me.HW_Flow_Control.Text = "Hardware Flow Control"
        Me.HW_Flow_Control.UseVisualStyleBackColor = True
        '
        'ParityLabel
        '
        Me.ParityLabel.AutoSize = True
        Me.ParityLabel.Location = New System.Drawing.Point(38, 52)
        Me.ParityLabel.Name = "ParityLabel"
        Me.ParityLabel.Size = New System.Drawing.Size(33, 13)
        Me.ParityLabel.TabIndex = 16
        Me.ParityLabel.Text = "Parity"
        Me.ParityLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DataBitsLabel
        '
        Me.DataBitsLabel.AutoSize = True
        Me.DataBitsLabel.Location = New System.Drawing.Point(134, 72)
        Me.DataBitsLabel.Name = "DataBitsLabel"
        Me.DataBitsLabel.Size = New System.Drawing.Size(50, 13)
        Me.DataBitsLabel.TabIndex = 15
        Me.DataBitsLabel.Text = "Data Bits"
        Me.DataBitsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StopBitsLabel
        '
        Me.StopBitsLabel.AutoSize = True
        Me.StopBitsLabel.Location = New System.Drawing.Point(136, 52)
        Me.StopBitsLabel.Name = "StopBitsLabel"
        Me.StopBitsLabel.Size = New System.Drawing.Size(49, 13)
        Me.StopBitsLabel.TabIndex = 14
        Me.StopBitsLabel.Text = "Stop Bits"
        Me.StopBitsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComParity
        '
        Me.ComParity.FormattingEnabled = True
        Me.ComParity.Location = New System.Drawing.Point(72, 49)
        Me.ComParity.Name = "ComParity"
        Me.ComParity.Size = New System.Drawing.Size(40, 21)
        Me.ComParity.TabIndex = 10
        '
        'Update3
        '
        Me.Update3.AutoSize = True
        Me.Update3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Update3.Location = New System.Drawing.Point(101, 222)
        Me.Update3.Name = "Update3"
        Me.Update3.Size = New System.Drawing.Size(48, 14)
        Me.Update3.TabIndex = 10
        Me.Update3.TabStop = False
        Me.Update3.Text = "Update"
        Me.Update3.UseVisualStyleBackColor = True
        '
        'Serial1BaudList
        '
        Me.Serial1BaudList.FormattingEnabled = True
        Me.Serial1BaudList.Location = New System.Drawing.Point(136, 18)
        Me.Serial1BaudList.Name = "Serial1BaudList"
        Me.Serial1BaudList.Size = New System.Drawing.Size(87, 21)
        Me.Serial1BaudList.TabIndex = 7
        '
        'SerialBaudLabel
        '
        Me.SerialBaudLabel.AutoSize = True
        Me.SerialBaudLabel.Location = New System.Drawing.Point(69, 23)
        Me.SerialBaudLabel.Name = "SerialBaudLabel"
        Me.SerialBaudLabel.Size = New System.Drawing.Size(61, 13)
        Me.SerialBaudLabel.TabIndex = 8
        Me.SerialBaudLabel.Text = "Serial Baud"
        '
        'OTAgroup
        '
        Me.OTAgroup.Controls.Add(Me.ListenIDlabel)
        Me.OTAgroup.Controls.Add(Me.ListenAddr)
        Me.OTAgroup.Controls.Add(Me.RXmeButton)
        Me.OTAgroup.Controls.Add(Me.RXallButton)
        Me.OTAgroup.Controls.Add(Me.GroupLabel)
        Me.OTAgroup.Controls.Add(Me.GroupNum)
        Me.OTAgroup.Controls.Add(Me.AddrMaskLabel)
        Me.OTAgroup.Controls.Add(Me.AddrMask)
        Me.OTAgroup.Controls.Add(Me.TOIDlabel)
        Me.OTAgroup.Controls.Add(Me.TOIDbox)
        Me.OTAgroup.Controls.Add(Me.BCLcheck)
        Me.OTAgroup.Controls.Add(Me.Update2)
        Me.OTAgroup.Controls.Add(Me.MYIDlabel)
        Me.OTAgroup.Controls.Add(Me.MyIDBox)
        Me.OTAgroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OTAgroup.Location = New System.Drawing.Point(257, 16)
        Me.OTAgroup.Name = "OTAgroup"
        Me.OTAgroup.Size = New System.Drawing.Size(267, 242)
        Me.OTAgroup.TabIndex = 2
        Me.OTAgroup.TabStop = False
        Me.OTAgroup.Text = "Over-the-air"
        '
        'ListenIDlabel
        '
        Me.ListenIDlabel.AutoSize = True
        Me.ListenIDlabel.Location = New System.Drawing.Point(14, 110)
        Me.ListenIDlabel.Name = "ListenIDlabel"
        Me.ListenIDlabel.Size = New System.Drawing.Size(49, 13)
        Me.ListenIDlabel.TabIndex = 32
        Me.ListenIDlabel.Text = "Listen ID"
        Me.ListenIDlabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListenAddr
        '
        Me.ListenAddr.AllowPromptAsInput = False
        Me.ListenAddr.AsciiOnly = True
        Me.ListenAddr.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListenAddr.HidePromptOnLeave = True
        Me.ListenAddr.Location = New System.Drawing.Point(69, 104)
        Me.ListenAddr.Name = "ListenAddr"
        Me.ListenAddr.Size = New System.Drawing.Size(48, 22)
        Me.ListenAddr.TabIndex = 31
        '
        'RXmeButton
        '
        Me.RXmeButton.AutoSize = True
        Me.RXmeButton.Location = New System.Drawing.Point(11, 83)
        Me.RXmeButton.Name = "RXmeButton"
        Me.RXmeButton.Size = New System.Drawing.Size(122, 17)
        Me.RXmeButton.TabIndex = 30
        Me.RXmeButton.TabStop = True
        Me.RXmeButton.Text = "Receive only  for me"
        Me.RXmeButton.UseVisualStyleBackColor = True
        '
        'RXallButton
        '
        Me.RXallButton.AutoSize = True
        Me.RXallButton.Location = New System.Drawing.Point(11, 67)
        Me.RXallButton.Name = "RXallButton"
        Me.RXallButton.Size = New System.Drawing.Size(79, 17)
        Me.RXallButton.TabIndex = 29
        Me.RXallButton.TabStop = True
        Me.RXallButton.Text = "Receive All"
        Me.RXallButton.UseVisualStyleBackColor = True
        '
        'GroupLabel
        '
        Me.GroupLabel.AutoSize = True
        Me.GroupLabel.Location = New System.Drawing.Point(16, 136)
        Me.GroupLabel.Name = "GroupLabel"
        Me.GroupLabel.Size = New System.Drawing.Size(46, 13)
        Me.GroupLabel.TabIndex = 28
        Me.GroupLabel.Text = "Group #"
        Me.GroupLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupNum
        '
        Me.GroupNum.Location = New System.Drawing.Point(69, 132)
        Me.GroupNum.Name = "GroupNum"
        Me.GroupNum.Size = New System.Drawing.Size(48, 20)
        Me.GroupNum.TabIndex = 27
        '
        'AddrMaskLabel
        '
        Me.AddrMaskLabel.AutoSize = True
        Me.AddrMaskLabel.Location = New System.Drawing.Point(8, 73)
        Me.AddrMaskLabel.Name = "AddrMaskLabel"
        Me.AddrMaskLabel.Size = New System.Drawing.Size(58, 13)
        Me.AddrMaskLabel.TabIndex = 17
        Me.AddrMaskLabel.Text = "Addr Mask"
        Me.AddrMaskLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AddrMask
        '
        Me.AddrMask.AllowPromptAsInput = False
        Me.AddrMask.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddrMask.HidePromptOnLeave = True
        Me.AddrMask.Location = New System.Drawing.Point(69, 70)
        Me.AddrMask.Name = "AddrMask"
        Me.AddrMask.Size = New System.Drawing.Size(48, 22)
        Me.AddrMask.TabIndex = 5
        '
        'TOIDlabel
        '
        Me.TOIDlabel.AutoSize = True
        Me.TOIDlabel.Location = New System.Drawing.Point(30, 46)
        Me.TOIDlabel.Name = "TOIDlabel"
        Me.TOIDlabel.Size = New System.Drawing.Size(36, 13)
        Me.TOIDlabel.TabIndex = 15
        Me.TOIDlabel.Text = "TO ID"
        Me.TOIDlabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TOIDbox
        '
        Me.TOIDbox.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TOIDbox.HidePromptOnLeave = True
        Me.TOIDbox.Location = New System.Drawing.Point(71, 42)
        Me.TOIDbox.Mask = "aaaa"
        Me.TOIDbox.Name = "TOIDbox"
        Me.TOIDbox.Size = New System.Drawing.Size(46, 21)
        Me.TOIDbox.TabIndex = 4
        '
        'BCLcheck
        '
        Me.BCLcheck.AutoSize = True
        Me.BCLcheck.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BCLcheck.Location = New System.Drawing.Point(19, 169)
        Me.BCLcheck.Name = "BCLcheck"
        Me.BCLcheck.Size = New System.Drawing.Size(138, 17)
        Me.BCLcheck.TabIndex = 6
        Me.BCLcheck.Text = "Busy Channel Lock Out"
        Me.BCLcheck.UseVisualStyleBackColor = True
        '
        'Update2
        '
        Me.Update2.AutoSize = True
        Me.Update2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Update2.Location = New System.Drawing.Point(123, 222)
        Me.Update2.Name = "Update2"
        Me.Update2.Size = New System.Drawing.Size(48, 14)
        Me.Update2.TabIndex = 11
        Me.Update2.TabStop = False
        Me.Update2.Text = "Update"
        Me.Update2.UseVisualStyleBackColor = True
        '
        'MYIDlabel
        '
        Me.MYIDlabel.AutoSize = True
        Me.MYIDlabel.Location = New System.Drawing.Point(28, 20)
        Me.MYIDlabel.Name = "MYIDlabel"
        Me.MYIDlabel.Size = New System.Drawing.Size(40, 13)
        Me.MYIDlabel.TabIndex = 10
        Me.MYIDlabel.Text = "Unit ID"
        Me.MYIDlabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MyIDBox
        '
        Me.MyIDBox.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyIDBox.HidePromptOnLeave = True
        Me.MyIDBox.Location = New System.Drawing.Point(72, 15)
        Me.MyIDBox.Mask = "aaaa"
        Me.MyIDBox.Name = "MyIDBox"
        Me.MyIDBox.Size = New System.Drawing.Size(45, 21)
        Me.MyIDBox.TabIndex = 3
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.RepeaterGroup)
        Me.TabPage2.Controls.Add(Me.CompileDate)
        Me.TabPage2.Controls.Add(Me.AdvancedGroup1)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage2, "Advanced Features")
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage2, System.Windows.Forms.HelpNavigator.Index)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.TabPage2, True)
        Me.TabPage2.Size = New System.Drawing.Size(787, 269)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Advanced Features"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'RepeaterGroup
        '
        Me.RepeaterGroup.Controls.Add(Me.RepeaterWarningBox)
        Me.RepeaterGroup.Controls.Add(Me.RptDelayLabel)
        Me.RepeaterGroup.Controls.Add(Me.RepeaterDelayUD)
        Me.RepeaterGroup.Controls.Add(Me.SingleHopCB)
        Me.RepeaterGroup.Controls.Add(Me.RepeatCaption)
        Me.RepeaterGroup.Controls.Add(Me.Update9)
        Me.RepeaterGroup.Controls.Add(Me.RepeaterGrid)
        Me.RepeaterGroup.Controls.Add(Me.RepeatEnable)
        Me.RepeaterGroup.Location = New System.Drawing.Point(519, 7)
        Me.RepeaterGroup.Name = "RepeaterGroup"
        Me.RepeaterGroup.Size = New System.Drawing.Size(243, 255)
        Me.RepeaterGroup.TabIndex = 3
        Me.RepeaterGroup.TabStop = False
        Me.RepeaterGroup.Text = "Repeater Features"
        '
        'RepeaterWarningBox
        '
        Me.RepeaterWarningBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RepeaterWarningBox.Location = New System.Drawing.Point(16, 67)
        Me.RepeaterWarningBox.Multiline = True
        Me.RepeaterWarningBox.Name = "RepeaterWarningBox"
        Me.RepeaterWarningBox.Size = New System.Drawing.Size(200, 116)
        Me.RepeaterWarningBox.TabIndex = 46
        Me.RepeaterWarningBox.Text = "Note:  Unit will repeat all data.  Enable EXPERT mode to configure detailed repea" & _
            "ter table."
        Me.RepeaterWarningBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RptDelayLabel
        '
        Me.RptDelayLabel.AutoSize = True
        Me.RptDelayLabel.Location = New System.Drawing.Point(49, 211)
        Me.RptDelayLabel.Name = "RptDelayLabel"
        Me.RptDelayLabel.Size = New System.Drawing.Size(111, 15)
        Me.RptDelayLabel.TabIndex = 45
        Me.RptDelayLabel.Text = "Repeat Delay (mS)"
        '
        'RepeaterDelayUD
        '
        Me.RepeaterDelayUD.Location = New System.Drawing.Point(166, 209)
        Me.RepeaterDelayUD.Name = "RepeaterDelayUD"
        Me.RepeaterDelayUD.Size = New System.Drawing.Size(63, 21)
        Me.RepeaterDelayUD.TabIndex = 27
        '
        'SingleHopCB
        '
        Me.SingleHopCB.AutoSize = True
        Me.SingleHopCB.Location = New System.Drawing.Point(115, 189)
        Me.SingleHopCB.Name = "SingleHopCB"
        Me.SingleHopCB.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SingleHopCB.Size = New System.Drawing.Size(102, 17)
        Me.SingleHopCB.TabIndex = 26
        Me.SingleHopCB.Text = "Single Hop Only"
        Me.SingleHopCB.UseVisualStyleBackColor = True
        '
        'RepeatCaption
        '
        Me.RepeatCaption.AutoSize = True
        Me.RepeatCaption.Location = New System.Drawing.Point(42, 40)
        Me.RepeatCaption.Name = "RepeatCaption"
        Me.RepeatCaption.Size = New System.Drawing.Size(144, 15)
        Me.RepeatCaption.TabIndex = 25
        Me.RepeatCaption.Text = "Repeat Packets That Are:"
        '
        'Update9
        '
        Me.Update9.AutoSize = True
        Me.Update9.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Update9.Location = New System.Drawing.Point(104, 237)
        Me.Update9.Name = "Update9"
        Me.Update9.Size = New System.Drawing.Size(48, 14)
        Me.Update9.TabIndex = 24
        Me.Update9.Text = "Update"
        Me.Update9.UseVisualStyleBackColor = True
        '
        'RepeaterGrid
        '
        Me.RepeaterGrid.AllowUserToAddRows = False
        Me.RepeaterGrid.AllowUserToDeleteRows = False
        Me.RepeaterGrid.AllowUserToResizeColumns = False
        Me.RepeaterGrid.AllowUserToResizeRows = False
        Me.RepeaterGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RepeaterGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RepeaterGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SourceID, Me.DestinationID})
        Me.RepeaterGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.RepeaterGrid.Location = New System.Drawing.Point(7, 56)
        Me.RepeaterGrid.MultiSelect = False
        Me.RepeaterGrid.Name = "RepeaterGrid"
        Me.RepeaterGrid.RowHeadersWidth = 27
        Me.RepeaterGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.RepeaterGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.RepeaterGrid.Size = New System.Drawing.Size(222, 131)
        Me.RepeaterGrid.TabIndex = 5
        '
        'SourceID
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.SourceID.DefaultCellStyle = DataGridViewCellStyle1
        Me.SourceID.HeaderText = "From These Source ID(s)"
        Me.SourceID.MaxInputLength = 4
        Me.SourceID.Name = "SourceID"
        Me.SourceID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SourceID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SourceID.Width = 80
        '
        'DestinationID
        '
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.DestinationID.DefaultCellStyle = DataGridViewCellStyle2
        Me.DestinationID.HeaderText = "To These Dest. ID(s)"
        Me.DestinationID.MaxInputLength = 4
        Me.DestinationID.Name = "DestinationID"
        Me.DestinationID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DestinationID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DestinationID.Width = 80
        '
        'RepeatEnable
        '
        Me.RepeatEnable.AutoSize = True
        Me.RepeatEnable.Location = New System.Drawing.Point(5, 18)
        Me.RepeatEnable.Name = "RepeatEnable"
        Me.RepeatEnable.Size = New System.Drawing.Size(201, 17)
        Me.RepeatEnable.TabIndex = 4
        Me.RepeatEnable.Text = "Enable Store-and-Forward Repeating"
        Me.RepeatEnable.UseVisualStyleBackColor = True
        '
        'CompileDate
        '
        Me.CompileDate.AutoSize = True
        Me.CompileDate.Location = New System.Drawing.Point(27, 278)
        Me.CompileDate.Name = "CompileDate"
        Me.CompileDate.Size = New System.Drawing.Size(11, 15)
        Me.CompileDate.TabIndex = 2
        Me.CompileDate.Text = "-"
        '
        'AdvancedGroup1
        '
        Me.AdvancedGroup1.Controls.Add(Me.CDoperationLabel)
        Me.AdvancedGroup1.Controls.Add(Me.CDoperationCombo)
        Me.AdvancedGroup1.Controls.Add(Me.CarrDetLabel)
        Me.AdvancedGroup1.Controls.Add(Me.CarrDetectLevel)
        Me.AdvancedGroup1.Controls.Add(Me.IOModeLabel)
        Me.AdvancedGroup1.Controls.Add(Me.IOModeCombo)
        Me.AdvancedGroup1.Controls.Add(Me.SleepModeLabel)
        Me.AdvancedGroup1.Controls.Add(Me.SleepModeListBox)
        Me.AdvancedGroup1.Controls.Add(Me.LEDcombo)
        Me.AdvancedGroup1.Controls.Add(Me.LEDlabel)
        Me.AdvancedGroup1.Controls.Add(Me.OTABaudList)
        Me.AdvancedGroup1.Controls.Add(Me.OTAlabel)
        Me.AdvancedGroup1.Controls.Add(Me.MaxPacket)
        Me.AdvancedGroup1.Controls.Add(Me.MaxPacketLabel)
        Me.AdvancedGroup1.Controls.Add(Me.RemoteAccessCheck)
        Me.AdvancedGroup1.Controls.Add(Me.Update4)
        Me.AdvancedGroup1.Controls.Add(Me.POlabel)
        Me.AdvancedGroup1.Controls.Add(Me.PowerOutputSetting)
        Me.AdvancedGroup1.Location = New System.Drawing.Point(6, 4)
        Me.AdvancedGroup1.Name = "AdvancedGroup1"
        Me.AdvancedGroup1.Size = New System.Drawing.Size(502, 258)
        Me.AdvancedGroup1.TabIndex = 0
        Me.AdvancedGroup1.TabStop = False
        Me.AdvancedGroup1.Text = "Advanced Product Settings"
        '
        'CDoperationLabel
        '
        Me.CDoperationLabel.AutoSize = True
        Me.CDoperationLabel.Location = New System.Drawing.Point(75, 196)
        Me.CDoperationLabel.Name = "CDoperationLabel"
        Me.CDoperationLabel.Size = New System.Drawing.Size(81, 15)
        Me.CDoperationLabel.TabIndex = 44
        Me.CDoperationLabel.Text = "CD Operation"
        '
        'CDoperationCombo
        '
        Me.CDoperationCombo.FormattingEnabled = True
        Me.CDoperationCombo.Location = New System.Drawing.Point(24, 214)
        Me.CDoperationCombo.Name = "CDoperationCombo"
        Me.CDoperationCombo.Size = New System.Drawing.Size(146, 23)
        Me.CDoperationCombo.TabIndex = 43
        '
        'CarrDetLabel
        '
        Me.CarrDetLabel.AutoSize = True
        Me.CarrDetLabel.Location = New System.Drawing.Point(292, 122)
        Me.CarrDetLabel.Name = "CarrDetLabel"
        Me.CarrDetLabel.Size = New System.Drawing.Size(135, 15)
        Me.CarrDetLabel.TabIndex = 42
        Me.CarrDetLabel.Text = "Carrier Det Level (dBm)"
        '
        'CarrDetectLevel
        '
        Me.CarrDetectLevel.Location = New System.Drawing.Point(433, 120)
        Me.CarrDetectLevel.Name = "CarrDetectLevel"
        Me.CarrDetectLevel.Size = New System.Drawing.Size(63, 21)
        Me.CarrDetectLevel.TabIndex = 41
        '
        'IOModeLabel
        '
        Me.IOModeLabel.AutoSize = True
        Me.IOModeLabel.Location = New System.Drawing.Point(56, 52)
        Me.IOModeLabel.Name = "IOModeLabel"
        Me.IOModeLabel.Size = New System.Drawing.Size(99, 15)
        Me.IOModeLabel.TabIndex = 40
        Me.IOModeLabel.Text = "Product IO Mode"
        '
        'IOModeCombo
        '
        Me.IOModeCombo.FormattingEnabled = True
        Me.IOModeCombo.Location = New System.Drawing.Point(23, 70)
        Me.IOModeCombo.Name = "IOModeCombo"
        Me.IOModeCombo.Size = New System.Drawing.Size(147, 23)
        Me.IOModeCombo.TabIndex = 5
        '
        'SleepModeLabel
        '
        Me.SleepModeLabel.AutoSize = True
        Me.SleepModeLabel.Location = New System.Drawing.Point(86, 149)
        Me.SleepModeLabel.Name = "SleepModeLabel"
        Me.SleepModeLabel.Size = New System.Drawing.Size(74, 15)
        Me.SleepModeLabel.TabIndex = 39
        Me.SleepModeLabel.Text = "Sleep Mode"
        '
        'SleepModeListBox
        '
        Me.SleepModeListBox.FormattingEnabled = True
        Me.SleepModeListBox.Location = New System.Drawing.Point(24, 167)
        Me.SleepModeListBox.Name = "SleepModeListBox"
        Me.SleepModeListBox.Size = New System.Drawing.Size(146, 23)
        Me.SleepModeListBox.TabIndex = 0
        '
        'LEDcombo
        '
        Me.LEDcombo.FormattingEnabled = True
        Me.LEDcombo.Location = New System.Drawing.Point(24, 117)
        Me.LEDcombo.Name = "LEDcombo"
        Me.LEDcombo.Size = New System.Drawing.Size(146, 23)
        Me.LEDcombo.TabIndex = 1
        '
        'LEDlabel
        '
        Me.LEDlabel.AutoSize = True
        Me.LEDlabel.Location = New System.Drawing.Point(52, 99)
        Me.LEDlabel.Name = "LEDlabel"
        Me.LEDlabel.Size = New System.Drawing.Size(103, 15)
        Me.LEDlabel.TabIndex = 38
        Me.LEDlabel.Text = "Front Panel LEDs"
        '
        'OTABaudList
        '
        Me.OTABaudList.FormattingEnabled = True
        Me.OTABaudList.Location = New System.Drawing.Point(402, 11)
        Me.OTABaudList.Name = "OTABaudList"
        Me.OTABaudList.Size = New System.Drawing.Size(94, 23)
        Me.OTABaudList.TabIndex = 2
        '
        'OTAlabel
        '
        Me.OTAlabel.AutoSize = True
        Me.OTAlabel.Location = New System.Drawing.Point(307, 17)
        Me.OTAlabel.Name = "OTAlabel"
        Me.OTAlabel.Size = New System.Drawing.Size(91, 15)
        Me.OTAlabel.TabIndex = 37
        Me.OTAlabel.Text = "OTA Baud Rate"
        '
        'MaxPacket
        '
        Me.MaxPacket.Location = New System.Drawing.Point(433, 97)
        Me.MaxPacket.Name = "MaxPacket"
        Me.MaxPacket.Size = New System.Drawing.Size(63, 21)
        Me.MaxPacket.TabIndex = 4
        '
        'MaxPacketLabel
        '
        Me.MaxPacketLabel.AutoSize = True
        Me.MaxPacketLabel.Location = New System.Drawing.Point(329, 99)
        Me.MaxPacketLabel.Name = "MaxPacketLabel"
        Me.MaxPacketLabel.Size = New System.Drawing.Size(98, 15)
        Me.MaxPacketLabel.TabIndex = 36
        Me.MaxPacketLabel.Text = "Max Packet Size"
        '
        'RemoteAccessCheck
        '
        Me.RemoteAccessCheck.AutoSize = True
        Me.RemoteAccessCheck.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RemoteAccessCheck.Location = New System.Drawing.Point(343, 72)
        Me.RemoteAccessCheck.Name = "RemoteAccessCheck"
        Me.RemoteAccessCheck.Size = New System.Drawing.Size(137, 17)
        Me.RemoteAccessCheck.TabIndex = 6
        Me.RemoteAccessCheck.Text = "Remote Access Enable"
        Me.RemoteAccessCheck.UseVisualStyleBackColor = True
        '
        'Update4
        '
        Me.Update4.AutoSize = True
        Me.Update4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Update4.Location = New System.Drawing.Point(248, 235)
        Me.Update4.Name = "Update4"
        Me.Update4.Size = New System.Drawing.Size(48, 14)
        Me.Update4.TabIndex = 23
        Me.Update4.Text = "Update"
        Me.Update4.UseVisualStyleBackColor = True
        '
        'POlabel
        '
        Me.POlabel.AutoSize = True
        Me.POlabel.Location = New System.Drawing.Point(13, 22)
        Me.POlabel.Name = "POlabel"
        Me.POlabel.Size = New System.Drawing.Size(105, 15)
        Me.POlabel.TabIndex = 2
        Me.POlabel.Text = "RF Power Out (%)"
        '
        'PowerOutputSetting
        '
        Me.PowerOutputSetting.Location = New System.Drawing.Point(121, 20)
        Me.PowerOutputSetting.Name = "PowerOutputSetting"
        Me.PowerOutputSetting.Size = New System.Drawing.Size(51, 21)
        Me.PowerOutputSetting.TabIndex = 3
        '
        'GXtab
        '
        Me.GXtab.Controls.Add(Me.GPSmodeGroup)
        Me.GXtab.Controls.Add(Me.GPSfunctionGroup)
        Me.GXtab.Controls.Add(Me.PositionGroup)
        Me.GXtab.Controls.Add(Me.TDMAsettings)
        Me.HelpProvider1.SetHelpKeyword(Me.GXtab, "GX Settings")
        Me.HelpProvider1.SetHelpNavigator(Me.GXtab, System.Windows.Forms.HelpNavigator.Index)
        Me.GXtab.Location = New System.Drawing.Point(4, 24)
        Me.GXtab.Name = "GXtab"
        Me.GXtab.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.GXtab, True)
        Me.GXtab.Size = New System.Drawing.Size(787, 269)
        Me.GXtab.TabIndex = 2
        Me.GXtab.Text = "GX Settings"
        Me.GXtab.UseVisualStyleBackColor = True
        '
        'GPSmodeGroup
        '
        Me.GPSmodeGroup.Controls.Add(Me.Update10)
        Me.GPSmodeGroup.Controls.Add(Me.GPSmode)
        Me.GPSmodeGroup.Location = New System.Drawing.Point(22, 4)
        Me.GPSmodeGroup.Name = "GPSmodeGroup"
        Me.GPSmodeGroup.Size = New System.Drawing.Size(234, 64)
        Me.GPSmodeGroup.TabIndex = 4
        Me.GPSmodeGroup.TabStop = False
        Me.GPSmodeGroup.Text = "GPS Mode of Operation"
        '
        'Update10
        '
        Me.Update10.AutoSize = True
        Me.Update10.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Update10.Location = New System.Drawing.Point(85, 44)
        Me.Update10.Name = "Update10"
        Me.Update10.Size = New System.Drawing.Size(48, 14)
        Me.Update10.TabIndex = 15
        Me.Update10.Text = "Update"
        Me.Update10.UseVisualStyleBackColor = True
        '
        'GPSmode
        '
        Me.GPSmode.FormattingEnabled = True
        Me.GPSmode.Location = New System.Drawing.Point(6, 18)
        Me.GPSmode.Name = "GPSmode"
        Me.GPSmode.Size = New System.Drawing.Size(215, 23)
        Me.GPSmode.TabIndex = 8
        '
        'GPSfunctionGroup
        '
        Me.GPSfunctionGroup.Controls.Add(Me.Label8)
        Me.GPSfunctionGroup.Controls.Add(Me.NMEAListBox)
        Me.GPSfunctionGroup.Controls.Add(Me.NMEAmessageLabel)
        Me.GPSfunctionGroup.Controls.Add(Me.NMEArateUD)
        Me.GPSfunctionGroup.Controls.Add(Me.Label22)
        Me.GPSfunctionGroup.Controls.Add(Me.WPLPrefix)
        Me.GPSfunctionGroup.Controls.Add(Me.Update5)
        Me.GPSfunctionGroup.Location = New System.Drawing.Point(21, 74)
        Me.GPSfunctionGroup.Name = "GPSfunctionGroup"
        Me.GPSfunctionGroup.Size = New System.Drawing.Size(234, 195)
        Me.GPSfunctionGroup.TabIndex = 0
        Me.GPSfunctionGroup.TabStop = False
        Me.GPSfunctionGroup.Text = "GPS Functions"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(62, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(109, 13)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "Local GPS Messages"
        '
        'NMEAListBox
        '
        Me.NMEAListBox.CheckOnClick = True
        Me.NMEAListBox.FormattingEnabled = True
        Me.NMEAListBox.Location = New System.Drawing.Point(13, 36)
        Me.NMEAListBox.Name = "NMEAListBox"
        Me.NMEAListBox.Size = New System.Drawing.Size(208, 84)
        Me.NMEAListBox.TabIndex = 40
        '
        'NMEAmessageLabel
        '
        Me.NMEAmessageLabel.AutoSize = True
        Me.NMEAmessageLabel.Location = New System.Drawing.Point(4, 150)
        Me.NMEAmessageLabel.Name = "NMEAmessageLabel"
        Me.NMEAmessageLabel.Size = New System.Drawing.Size(157, 15)
        Me.NMEAmessageLabel.TabIndex = 39
        Me.NMEAmessageLabel.Text = "NMEA message interval (S)"
        Me.NMEAmessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NMEArateUD
        '
        Me.NMEArateUD.Location = New System.Drawing.Point(166, 148)
        Me.NMEArateUD.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NMEArateUD.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NMEArateUD.Name = "NMEArateUD"
        Me.NMEArateUD.Size = New System.Drawing.Size(55, 21)
        Me.NMEArateUD.TabIndex = 38
        Me.NMEArateUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(63, 124)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(91, 15)
        Me.Label22.TabIndex = 30
        Me.Label22.Text = "Waypoint Prefix"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'WPLPrefix
        '
        Me.WPLPrefix.Location = New System.Drawing.Point(168, 121)
        Me.WPLPrefix.Name = "WPLPrefix"
        Me.WPLPrefix.Size = New System.Drawing.Size(53, 21)
        Me.WPLPrefix.TabIndex = 15
        '
        'Update5
        '
        Me.Update5.AutoSize = True
        Me.Update5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Update5.Location = New System.Drawing.Point(83, 175)
        Me.Update5.Name = "Update5"
        Me.Update5.Size = New System.Drawing.Size(48, 14)
        Me.Update5.TabIndex = 14
        Me.Update5.Text = "Update"
        Me.Update5.UseVisualStyleBackColor = True
        '
        'PositionGroup
        '
        Me.PositionGroup.Controls.Add(Me.DigInBox)
        Me.PositionGroup.Controls.Add(Me.Label26)
        Me.PositionGroup.Controls.Add(Me.ProxTrigger)
        Me.PositionGroup.Controls.Add(Me.Label25)
        Me.PositionGroup.Controls.Add(Me.TrigSpeedUD)
        Me.PositionGroup.Controls.Add(Me.Label24)
        Me.PositionGroup.Controls.Add(Me.TrigDXbox)
        Me.PositionGroup.Controls.Add(Me.Update8)
        Me.PositionGroup.Location = New System.Drawing.Point(527, 9)
        Me.PositionGroup.Name = "PositionGroup"
        Me.PositionGroup.Size = New System.Drawing.Size(241, 262)
        Me.PositionGroup.TabIndex = 3
        Me.PositionGroup.TabStop = False
        Me.PositionGroup.Text = "Position Transmission"
        '
        'DigInBox
        '
        Me.DigInBox.Controls.Add(Me.In2Text)
        Me.DigInBox.Controls.Add(Me.In1text)
        Me.DigInBox.Controls.Add(Me.Trig2CLB)
        Me.DigInBox.Controls.Add(Me.Trig1CLB)
        Me.DigInBox.Controls.Add(Me.TrigBitLbl)
        Me.DigInBox.Controls.Add(Me.In0List)
        Me.DigInBox.Location = New System.Drawing.Point(13, 98)
        Me.DigInBox.Name = "DigInBox"
        Me.DigInBox.Size = New System.Drawing.Size(220, 132)
        Me.DigInBox.TabIndex = 42
        Me.DigInBox.TabStop = False
        Me.DigInBox.Text = "Digital Input Triggers"
        '
        'In2Text
        '
        Me.In2Text.AutoSize = True
        Me.In2Text.Location = New System.Drawing.Point(78, 18)
        Me.In2Text.Name = "In2Text"
        Me.In2Text.Size = New System.Drawing.Size(24, 15)
        Me.In2Text.TabIndex = 8
        Me.In2Text.Text = "In2"
        '
        'In1text
        '
        Me.In1text.AutoSize = True
        Me.In1text.Location = New System.Drawing.Point(104, 17)
        Me.In1text.Name = "In1text"
        Me.In1text.Size = New System.Drawing.Size(24, 15)
        Me.In1text.TabIndex = 7
        Me.In1text.Text = "In1"
        '
        'Trig2CLB
        '
        Me.Trig2CLB.CheckOnClick = True
        Me.Trig2CLB.FormattingEnabled = True
        Me.Trig2CLB.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.Trig2CLB.Location = New System.Drawing.Point(80, 35)
        Me.Trig2CLB.Name = "Trig2CLB"
        Me.Trig2CLB.Size = New System.Drawing.Size(21, 68)
        Me.Trig2CLB.TabIndex = 6
        Me.Trig2CLB.Tag = "0"
        '
        'Trig1CLB
        '
        Me.Trig1CLB.CheckOnClick = True
        Me.Trig1CLB.FormattingEnabled = True
        Me.Trig1CLB.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.Trig1CLB.Location = New System.Drawing.Point(107, 35)
        Me.Trig1CLB.Name = "Trig1CLB"
        Me.Trig1CLB.Size = New System.Drawing.Size(21, 68)
        Me.Trig1CLB.TabIndex = 5
        Me.Trig1CLB.Tag = "0"
        '
        'TrigBitLbl
        '
        Me.TrigBitLbl.AutoSize = True
        Me.TrigBitLbl.Location = New System.Drawing.Point(133, 18)
        Me.TrigBitLbl.Name = "TrigBitLbl"
        Me.TrigBitLbl.Size = New System.Drawing.Size(41, 15)
        Me.TrigBitLbl.TabIndex = 3
        Me.TrigBitLbl.Text = "Input0"
        '
        'In0List
        '
        Me.In0List.CheckOnClick = True
        Me.In0List.FormattingEnabled = True
        Me.In0List.Location = New System.Drawing.Point(134, 35)
        Me.In0List.Name = "In0List"
        Me.In0List.Size = New System.Drawing.Size(79, 68)
        Me.In0List.TabIndex = 0
        Me.In0List.Tag = "0"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(15, 74)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(148, 15)
        Me.Label26.TabIndex = 41
        Me.Label26.Text = "Trigger Proximity (meters)"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProxTrigger
        '
        Me.ProxTrigger.Location = New System.Drawing.Point(167, 71)
        Me.ProxTrigger.Name = "ProxTrigger"
        Me.ProxTrigger.Size = New System.Drawing.Size(68, 21)
        Me.ProxTrigger.TabIndex = 40
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(38, 46)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(123, 15)
        Me.Label25.TabIndex = 39
        Me.Label25.Text = "Trigger Speed (km/h)"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TrigSpeedUD
        '
        Me.TrigSpeedUD.Location = New System.Drawing.Point(167, 44)
        Me.TrigSpeedUD.Name = "TrigSpeedUD"
        Me.TrigSpeedUD.Size = New System.Drawing.Size(68, 21)
        Me.TrigSpeedUD.TabIndex = 38
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(16, 20)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(146, 15)
        Me.Label24.TabIndex = 37
        Me.Label24.Text = "Trigger Distance (meters)"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TrigDXbox
        '
        Me.TrigDXbox.Location = New System.Drawing.Point(167, 17)
        Me.TrigDXbox.Name = "TrigDXbox"
        Me.TrigDXbox.Size = New System.Drawing.Size(68, 21)
        Me.TrigDXbox.TabIndex = 36
        '
        'Update8
        '
        Me.Update8.AutoSize = True
        Me.Update8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Update8.Location = New System.Drawing.Point(109, 236)
        Me.Update8.Name = "Update8"
        Me.Update8.Size = New System.Drawing.Size(48, 14)
        Me.Update8.TabIndex = 35
        Me.Update8.Text = "Update"
        Me.Update8.UseVisualStyleBackColor = True
        '
        'TDMAsettings
        '
        Me.TDMAsettings.Controls.Add(Me.NoReportWarning)
        Me.TDMAsettings.Controls.Add(Me.UnitIdText)
        Me.TDMAsettings.Controls.Add(Me.Label43)
        Me.TDMAsettings.Controls.Add(Me.SlotNumLabel)
        Me.TDMAsettings.Controls.Add(Me.SlotNumber)
        Me.TDMAsettings.Controls.Add(Me.DataMuteCheck)
        Me.TDMAsettings.Controls.Add(Me.SlotQtyCaption)
        Me.TDMAsettings.Controls.Add(Me.SlotQty)
        Me.TDMAsettings.Controls.Add(Me.Label23)
        Me.TDMAsettings.Controls.Add(Me.IdleRate)
        Me.TDMAsettings.Controls.Add(Me.Update6)
        Me.TDMAsettings.Controls.Add(Me.Label19)
        Me.TDMAsettings.Controls.Add(Me.TXrateUD)
        Me.TDMAsettings.Controls.Add(Me.TDMAtimeLabel)
        Me.TDMAsettings.Controls.Add(Me.FrameTime)
        Me.TDMAsettings.Controls.Add(Me.Label17)
        Me.TDMAsettings.Controls.Add(Me.SlotTimeBox)
        Me.TDMAsettings.Location = New System.Drawing.Point(271, 9)
        Me.TDMAsettings.Name = "TDMAsettings"
        Me.TDMAsettings.Size = New System.Drawing.Size(250, 262)
        Me.TDMAsettings.TabIndex = 1
        Me.TDMAsettings.TabStop = False
        Me.TDMAsettings.Text = "TDMA Settings"
        '
        'NoReportWarning
        '
        Me.NoReportWarning.AutoSize = True
        Me.NoReportWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoReportWarning.Location = New System.Drawing.Point(39, 65)
        Me.NoReportWarning.Name = "NoReportWarning"
        Me.NoReportWarning.Size = New System.Drawing.Size(196, 15)
        Me.NoReportWarning.TabIndex = 44
        Me.NoReportWarning.Text = "( GPS Reporting is Disabled!)"
        '
        'UnitIdText
        '
        Me.UnitIdText.AutoSize = True
        Me.UnitIdText.Location = New System.Drawing.Point(159, 197)
        Me.UnitIdText.Name = "UnitIdText"
        Me.UnitIdText.Size = New System.Drawing.Size(35, 15)
        Me.UnitIdText.TabIndex = 43
        Me.UnitIdText.Text = "0000"
        Me.UnitIdText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(98, 197)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(47, 15)
        Me.Label43.TabIndex = 42
        Me.Label43.Text = "Unit ID:"
        '
        'SlotNumLabel
        '
        Me.SlotNumLabel.AutoSize = True
        Me.SlotNumLabel.Location = New System.Drawing.Point(58, 96)
        Me.SlotNumLabel.Name = "SlotNumLabel"
        Me.SlotNumLabel.Size = New System.Drawing.Size(113, 15)
        Me.SlotNumLabel.TabIndex = 41
        Me.SlotNumLabel.Text = "TDMA Slot Number"
        Me.SlotNumLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SlotNumber
        '
        Me.SlotNumber.Location = New System.Drawing.Point(175, 93)
        Me.SlotNumber.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.SlotNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SlotNumber.Name = "SlotNumber"
        Me.SlotNumber.Size = New System.Drawing.Size(62, 21)
        Me.SlotNumber.TabIndex = 40
        Me.SlotNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'DataMuteCheck
        '
        Me.DataMuteCheck.AutoSize = True
        Me.DataMuteCheck.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DataMuteCheck.Location = New System.Drawing.Point(52, 220)
        Me.DataMuteCheck.Name = "DataMuteCheck"
        Me.DataMuteCheck.Size = New System.Drawing.Size(141, 17)
        Me.DataMuteCheck.TabIndex = 39
        Me.DataMuteCheck.Text = "Disable TX of serial data"
        Me.DataMuteCheck.UseVisualStyleBackColor = True
        '
        'SlotQtyCaption
        '
        Me.SlotQtyCaption.AutoSize = True
        Me.SlotQtyCaption.Location = New System.Drawing.Point(92, 173)
        Me.SlotQtyCaption.Name = "SlotQtyCaption"
        Me.SlotQtyCaption.Size = New System.Drawing.Size(75, 15)
        Me.SlotQtyCaption.TabIndex = 38
        Me.SlotQtyCaption.Text = "Slot Quantity"
        Me.SlotQtyCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SlotQty
        '
        Me.SlotQty.Location = New System.Drawing.Point(175, 171)
        Me.SlotQty.Name = "SlotQty"
        Me.SlotQty.Size = New System.Drawing.Size(63, 21)
        Me.SlotQty.TabIndex = 37
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(56, 43)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(106, 15)
        Me.Label23.TabIndex = 36
        Me.Label23.Text = "Idle TX Rate (Sec)"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IdleRate
        '
        Me.IdleRate.Location = New System.Drawing.Point(175, 41)
        Me.IdleRate.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.IdleRate.Name = "IdleRate"
        Me.IdleRate.Size = New System.Drawing.Size(63, 21)
        Me.IdleRate.TabIndex = 35
        '
        'Update6
        '
        Me.Update6.AutoSize = True
        Me.Update6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Update6.Location = New System.Drawing.Point(107, 240)
        Me.Update6.Name = "Update6"
        Me.Update6.Size = New System.Drawing.Size(48, 14)
        Me.Update6.TabIndex = 34
        Me.Update6.Text = "Update"
        Me.Update6.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(45, 19)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(117, 15)
        Me.Label19.TabIndex = 33
        Me.Label19.Text = "Active TX Rate (Sec)"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TXrateUD
        '
        Me.TXrateUD.Location = New System.Drawing.Point(175, 16)
        Me.TXrateUD.Name = "TXrateUD"
        Me.TXrateUD.Size = New System.Drawing.Size(63, 21)
        Me.TXrateUD.TabIndex = 32
        '
        'TDMAtimeLabel
        '
        Me.TDMAtimeLabel.AutoSize = True
        Me.TDMAtimeLabel.Location = New System.Drawing.Point(28, 120)
        Me.TDMAtimeLabel.Name = "TDMAtimeLabel"
        Me.TDMAtimeLabel.Size = New System.Drawing.Size(143, 15)
        Me.TDMAtimeLabel.TabIndex = 31
        Me.TDMAtimeLabel.Text = "TDMA Frame Time (Sec)"
        Me.TDMAtimeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrameTime
        '
        Me.FrameTime.Location = New System.Drawing.Point(175, 118)
        Me.FrameTime.Name = "FrameTime"
        Me.FrameTime.Size = New System.Drawing.Size(63, 21)
        Me.FrameTime.TabIndex = 30
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(83, 148)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(89, 15)
        Me.Label17.TabIndex = 29
        Me.Label17.Text = "Slot Time (mS)"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SlotTimeBox
        '
        Me.SlotTimeBox.Increment = New Decimal(New Integer() {50, 0, 0, 0})
        Me.SlotTimeBox.Location = New System.Drawing.Point(175, 144)
        Me.SlotTimeBox.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.SlotTimeBox.Name = "SlotTimeBox"
        Me.SlotTimeBox.Size = New System.Drawing.Size(63, 21)
        Me.SlotTimeBox.TabIndex = 28
        Me.SlotTimeBox.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'PLtab
        '
        Me.PLtab.Controls.Add(Me.PLGroupBox)
        Me.PLtab.Location = New System.Drawing.Point(4, 24)
        Me.PLtab.Name = "PLtab"
        Me.PLtab.Padding = New System.Windows.Forms.Padding(3)
        Me.PLtab.Size = New System.Drawing.Size(787, 269)
        Me.PLtab.TabIndex = 4
        Me.PLtab.Text = "Personal Locator"
        Me.PLtab.UseVisualStyleBackColor = True
        '
        'PLGroupBox
        '
        Me.PLGroupBox.Controls.Add(Me.OFFbutton)
        Me.PLGroupBox.Controls.Add(Me.ManDownGroup)
        Me.PLGroupBox.Location = New System.Drawing.Point(13, 10)
        Me.PLGroupBox.Name = "PLGroupBox"
        Me.PLGroupBox.Size = New System.Drawing.Size(738, 238)
        Me.PLGroupBox.TabIndex = 1
        Me.PLGroupBox.TabStop = False
        Me.PLGroupBox.Text = "Person Locator Features"
        '
        'OFFbutton
        '
        Me.OFFbutton.Location = New System.Drawing.Point(24, 198)
        Me.OFFbutton.Name = "OFFbutton"
        Me.OFFbutton.Size = New System.Drawing.Size(145, 23)
        Me.OFFbutton.TabIndex = 1
        Me.OFFbutton.Text = "Send OFF command"
        Me.OFFbutton.UseVisualStyleBackColor = True
        '
        'ManDownGroup
        '
        Me.ManDownGroup.Controls.Add(Me.Label16)
        Me.ManDownGroup.Controls.Add(Me.ManDownEnabled)
        Me.ManDownGroup.Controls.Add(Me.UpdatePL1)
        Me.ManDownGroup.Controls.Add(Me.ManDownTimer)
        Me.ManDownGroup.Location = New System.Drawing.Point(14, 32)
        Me.ManDownGroup.Name = "ManDownGroup"
        Me.ManDownGroup.Size = New System.Drawing.Size(217, 105)
        Me.ManDownGroup.TabIndex = 0
        Me.ManDownGroup.TabStop = False
        Me.ManDownGroup.Text = "Man Down Operation"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, 51)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(94, 15)
        Me.Label16.TabIndex = 38
        Me.Label16.Text = "Time (Seconds)"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ManDownEnabled
        '
        Me.ManDownEnabled.AutoSize = True
        Me.ManDownEnabled.Location = New System.Drawing.Point(17, 22)
        Me.ManDownEnabled.Name = "ManDownEnabled"
        Me.ManDownEnabled.Size = New System.Drawing.Size(120, 17)
        Me.ManDownEnabled.TabIndex = 37
        Me.ManDownEnabled.Text = "Man Down Enabled"
        Me.ManDownEnabled.UseVisualStyleBackColor = True
        '
        'UpdatePL1
        '
        Me.UpdatePL1.AutoSize = True
        Me.UpdatePL1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpdatePL1.Location = New System.Drawing.Point(66, 78)
        Me.UpdatePL1.Name = "UpdatePL1"
        Me.UpdatePL1.Size = New System.Drawing.Size(48, 14)
        Me.UpdatePL1.TabIndex = 34
        Me.UpdatePL1.Text = "Update"
        Me.UpdatePL1.UseVisualStyleBackColor = True
        '
        'ManDownTimer
        '
        Me.ManDownTimer.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.ManDownTimer.Location = New System.Drawing.Point(105, 48)
        Me.ManDownTimer.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.ManDownTimer.Name = "ManDownTimer"
        Me.ManDownTimer.Size = New System.Drawing.Size(69, 21)
        Me.ManDownTimer.TabIndex = 33
        '
        'SecurityTab
        '
        Me.SecurityTab.Controls.Add(Me.EncryptionGroup)
        Me.SecurityTab.Location = New System.Drawing.Point(4, 24)
        Me.SecurityTab.Name = "SecurityTab"
        Me.SecurityTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SecurityTab.Size = New System.Drawing.Size(787, 269)
        Me.SecurityTab.TabIndex = 5
        Me.SecurityTab.Text = "Security"
        Me.SecurityTab.UseVisualStyleBackColor = True
        '
        'EncryptionGroup
        '
        Me.EncryptionGroup.Controls.Add(Me.EncryptionLabel)
        Me.EncryptionGroup.Controls.Add(Me.EncryptionDD)
        Me.EncryptionGroup.Controls.Add(Me.Update7)
        Me.EncryptionGroup.Controls.Add(Me.Label21)
        Me.EncryptionGroup.Controls.Add(Me.KeyPhrase)
        Me.EncryptionGroup.Location = New System.Drawing.Point(21, 24)
        Me.EncryptionGroup.Name = "EncryptionGroup"
        Me.EncryptionGroup.Size = New System.Drawing.Size(234, 134)
        Me.EncryptionGroup.TabIndex = 3
        Me.EncryptionGroup.TabStop = False
        Me.EncryptionGroup.Text = "Encryption"
        '
        'EncryptionLabel
        '
        Me.EncryptionLabel.AutoSize = True
        Me.EncryptionLabel.Location = New System.Drawing.Point(58, 63)
        Me.EncryptionLabel.Name = "EncryptionLabel"
        Me.EncryptionLabel.Size = New System.Drawing.Size(95, 15)
        Me.EncryptionLabel.TabIndex = 37
        Me.EncryptionLabel.Text = "EncryptionLabel"
        '
        'EncryptionDD
        '
        Me.EncryptionDD.FormattingEnabled = True
        Me.EncryptionDD.Location = New System.Drawing.Point(57, 81)
        Me.EncryptionDD.Name = "EncryptionDD"
        Me.EncryptionDD.Size = New System.Drawing.Size(103, 23)
        Me.EncryptionDD.TabIndex = 36
        '
        'Update7
        '
        Me.Update7.AutoSize = True
        Me.Update7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Update7.Location = New System.Drawing.Point(92, 114)
        Me.Update7.Name = "Update7"
        Me.Update7.Size = New System.Drawing.Size(48, 14)
        Me.Update7.TabIndex = 35
        Me.Update7.Text = "Update"
        Me.Update7.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(33, 14)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(160, 15)
        Me.Label21.TabIndex = 9
        Me.Label21.Text = "Key Phrase (Case Sensitive)"
        '
        'KeyPhrase
        '
        Me.KeyPhrase.Location = New System.Drawing.Point(36, 31)
        Me.KeyPhrase.Name = "KeyPhrase"
        Me.KeyPhrase.Size = New System.Drawing.Size(165, 21)
        Me.KeyPhrase.TabIndex = 0
        '
        'InteractionTab
        '
        Me.InteractionTab.Controls.Add(Me.PingGroupBox)
        Me.InteractionTab.Controls.Add(Me.BandScopeButton)
        Me.InteractionTab.Controls.Add(Me.FactoryBox)
        Me.InteractionTab.Controls.Add(Me.AdvancedLabel)
        Me.InteractionTab.Controls.Add(Me.RetrieveGroup)
        Me.HelpProvider1.SetHelpKeyword(Me.InteractionTab, "Interaction")
        Me.HelpProvider1.SetHelpNavigator(Me.InteractionTab, System.Windows.Forms.HelpNavigator.Index)
        Me.InteractionTab.Location = New System.Drawing.Point(4, 24)
        Me.InteractionTab.Name = "InteractionTab"
        Me.InteractionTab.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.InteractionTab, True)
        Me.InteractionTab.Size = New System.Drawing.Size(787, 269)
        Me.InteractionTab.TabIndex = 3
        Me.InteractionTab.Text = "Interaction"
        Me.InteractionTab.UseVisualStyleBackColor = True
        '
        'PingGroupBox
        '
        Me.PingGroupBox.Controls.Add(Me.PingResult)
        Me.PingGroupBox.Controls.Add(Me.Label9)
        Me.PingGroupBox.Controls.Add(Me.PingIDbox)
        Me.PingGroupBox.Controls.Add(Me.PingButton)
        Me.PingGroupBox.Location = New System.Drawing.Point(13, 128)
        Me.PingGroupBox.Name = "PingGroupBox"
        Me.PingGroupBox.Size = New System.Drawing.Size(199, 97)
        Me.PingGroupBox.TabIndex = 5
        Me.PingGroupBox.TabStop = False
        Me.PingGroupBox.Text = "Ping Another Unit"
        '
        'PingResult
        '
        Me.PingResult.Location = New System.Drawing.Point(7, 60)
        Me.PingResult.Name = "PingResult"
        Me.PingResult.ReadOnly = True
        Me.PingResult.Size = New System.Drawing.Size(187, 21)
        Me.PingResult.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 15)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "ID to Ping"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PingIDbox
        '
        Me.PingIDbox.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PingIDbox.HidePromptOnLeave = True
        Me.PingIDbox.Location = New System.Drawing.Point(83, 20)
        Me.PingIDbox.Mask = "aaaa"
        Me.PingIDbox.Name = "PingIDbox"
        Me.PingIDbox.Size = New System.Drawing.Size(47, 21)
        Me.PingIDbox.TabIndex = 4
        '
        'PingButton
        '
        Me.PingButton.Location = New System.Drawing.Point(142, 14)
        Me.PingButton.Name = "PingButton"
        Me.PingButton.Size = New System.Drawing.Size(51, 42)
        Me.PingButton.TabIndex = 0
        Me.PingButton.Text = "Send Ping"
        Me.PingButton.UseVisualStyleBackColor = True
        '
        'BandScopeButton
        '
        Me.BandScopeButton.Location = New System.Drawing.Point(38, 231)
        Me.BandScopeButton.Name = "BandScopeButton"
        Me.BandScopeButton.Size = New System.Drawing.Size(141, 27)
        Me.BandScopeButton.TabIndex = 3
        Me.BandScopeButton.Text = "Band Scope"
        Me.BandScopeButton.UseVisualStyleBackColor = True
        '
        'FactoryBox
        '
        Me.FactoryBox.Controls.Add(Me.TXPreambleButton)
        Me.FactoryBox.Controls.Add(Me.ConfigFileText)
        Me.FactoryBox.Controls.Add(Me.TechTableButton)
        Me.FactoryBox.Controls.Add(Me.FreqRangeText)
        Me.FactoryBox.Controls.Add(Me.Label7)
        Me.FactoryBox.Controls.Add(Me.RadioTypeBox)
        Me.FactoryBox.Controls.Add(Me.Minus100dBmButton)
        Me.FactoryBox.Controls.Add(Me.Minus70dBmButton)
        Me.FactoryBox.Controls.Add(Me.Label40)
        Me.FactoryBox.Controls.Add(Me.RSSIval)
        Me.FactoryBox.Controls.Add(Me.PO100Button)
        Me.FactoryBox.Controls.Add(Me.PO10Button)
        Me.FactoryBox.Controls.Add(Me.GroupBox2)
        Me.FactoryBox.Controls.Add(Me.GroupBox1)
        Me.FactoryBox.Controls.Add(Me.UnkeyButton)
        Me.FactoryBox.Controls.Add(Me.TXsquarebutton)
        Me.FactoryBox.Controls.Add(Me.CWbutton)
        Me.FactoryBox.Controls.Add(Me.TXRandomButton)
        Me.FactoryBox.Location = New System.Drawing.Point(219, 7)
        Me.FactoryBox.Name = "FactoryBox"
        Me.FactoryBox.Size = New System.Drawing.Size(557, 265)
        Me.FactoryBox.TabIndex = 4
        Me.FactoryBox.TabStop = False
        Me.FactoryBox.Text = "Test Functions"
        '
        'TXPreambleButton
        '
        Me.TXPreambleButton.Location = New System.Drawing.Point(273, 91)
        Me.TXPreambleButton.Name = "TXPreambleButton"
        Me.TXPreambleButton.Size = New System.Drawing.Size(92, 23)
        Me.TXPreambleButton.TabIndex = 21
        Me.TXPreambleButton.Text = "TX Preamble"
        Me.TXPreambleButton.UseVisualStyleBackColor = True
        '
        'ConfigFileText
        '
        Me.ConfigFileText.AutoSize = True
        Me.ConfigFileText.Location = New System.Drawing.Point(16, 220)
        Me.ConfigFileText.Name = "ConfigFileText"
        Me.ConfigFileText.Size = New System.Drawing.Size(45, 15)
        Me.ConfigFileText.TabIndex = 20
        Me.ConfigFileText.Text = "Label9"
        '
        'TechTableButton
        '
        Me.TechTableButton.Location = New System.Drawing.Point(243, 231)
        Me.TechTableButton.Name = "TechTableButton"
        Me.TechTableButton.Size = New System.Drawing.Size(115, 22)
        Me.TechTableButton.TabIndex = 19
        Me.TechTableButton.Text = "Tech Table"
        Me.TechTableButton.UseVisualStyleBackColor = True
        '
        'FreqRangeText
        '
        Me.FreqRangeText.AutoSize = True
        Me.FreqRangeText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqRangeText.Location = New System.Drawing.Point(16, 238)
        Me.FreqRangeText.Name = "FreqRangeText"
        Me.FreqRangeText.Size = New System.Drawing.Size(78, 16)
        Me.FreqRangeText.TabIndex = 18
        Me.FreqRangeText.Text = "450-470Mhz"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(207, 182)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 15)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "RadType(ATRT)"
        '
        'RadioTypeBox
        '
        Me.RadioTypeBox.Location = New System.Drawing.Point(303, 179)
        Me.RadioTypeBox.Name = "RadioTypeBox"
        Me.RadioTypeBox.ReadOnly = True
        Me.RadioTypeBox.Size = New System.Drawing.Size(52, 21)
        Me.RadioTypeBox.TabIndex = 16
        '
        'Minus100dBmButton
        '
        Me.Minus100dBmButton.Location = New System.Drawing.Point(104, 196)
        Me.Minus100dBmButton.Name = "Minus100dBmButton"
        Me.Minus100dBmButton.Size = New System.Drawing.Size(72, 21)
        Me.Minus100dBmButton.TabIndex = 15
        Me.Minus100dBmButton.Text = "-100dBm"
        Me.Minus100dBmButton.UseVisualStyleBackColor = True
        '
        'Minus70dBmButton
        '
        Me.Minus70dBmButton.Location = New System.Drawing.Point(104, 168)
        Me.Minus70dBmButton.Name = "Minus70dBmButton"
        Me.Minus70dBmButton.Size = New System.Drawing.Size(72, 24)
        Me.Minus70dBmButton.TabIndex = 14
        Me.Minus70dBmButton.Text = "-70dBm"
        Me.Minus70dBmButton.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(225, 208)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(78, 15)
        Me.Label40.TabIndex = 13
        Me.Label40.Text = "RSSI (ATRQ)"
        '
        'RSSIval
        '
        Me.RSSIval.Location = New System.Drawing.Point(305, 206)
        Me.RSSIval.Name = "RSSIval"
        Me.RSSIval.ReadOnly = True
        Me.RSSIval.Size = New System.Drawing.Size(52, 21)
        Me.RSSIval.TabIndex = 12
        '
        'PO100Button
        '
        Me.PO100Button.Location = New System.Drawing.Point(17, 196)
        Me.PO100Button.Name = "PO100Button"
        Me.PO100Button.Size = New System.Drawing.Size(72, 21)
        Me.PO100Button.TabIndex = 11
        Me.PO100Button.Text = "PO 100%"
        Me.PO100Button.UseVisualStyleBackColor = True
        '
        'PO10Button
        '
        Me.PO10Button.Location = New System.Drawing.Point(17, 168)
        Me.PO10Button.Name = "PO10Button"
        Me.PO10Button.Size = New System.Drawing.Size(72, 24)
        Me.PO10Button.TabIndex = 10
        Me.PO10Button.Text = "PO 10%"
        Me.PO10Button.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label41)
        Me.GroupBox2.Controls.Add(Me.PowerCalibration)
        Me.GroupBox2.Controls.Add(Me.Label39)
        Me.GroupBox2.Controls.Add(Me.CarrierDetectThreshold)
        Me.GroupBox2.Controls.Add(Me.ATSVbutton)
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.modulation)
        Me.GroupBox2.Controls.Add(Me.Label37)
        Me.GroupBox2.Controls.Add(Me.FreqOffset)
        Me.GroupBox2.Controls.Add(Me.FactoryReadButton)
        Me.GroupBox2.Controls.Add(Me.LowBalance)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.Label35)
        Me.GroupBox2.Controls.Add(Me.HighBalance)
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.Balance)
        Me.GroupBox2.Location = New System.Drawing.Point(371, 18)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(174, 233)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Factory Settings"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(18, 159)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(71, 15)
        Me.Label41.TabIndex = 24
        Me.Label41.Text = "$P (PO Cal)"
        '
        'PowerCalibration
        '
        Me.PowerCalibration.Location = New System.Drawing.Point(103, 157)
        Me.PowerCalibration.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.PowerCalibration.Name = "PowerCalibration"
        Me.PowerCalibration.Size = New System.Drawing.Size(58, 21)
        Me.PowerCalibration.TabIndex = 23
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(14, 131)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(77, 15)
        Me.Label39.TabIndex = 22
        Me.Label39.Text = "RA (Carr det)"
        '
        'CarrierDetectThreshold
        '
        Me.CarrierDetectThreshold.Location = New System.Drawing.Point(103, 132)
        Me.CarrierDetectThreshold.Name = "CarrierDetectThreshold"
        Me.CarrierDetectThreshold.Size = New System.Drawing.Size(58, 21)
        Me.CarrierDetectThreshold.TabIndex = 21
        '
        'ATSVbutton
        '
        Me.ATSVbutton.Location = New System.Drawing.Point(95, 187)
        Me.ATSVbutton.Name = "ATSVbutton"
        Me.ATSVbutton.Size = New System.Drawing.Size(65, 27)
        Me.ATSVbutton.TabIndex = 20
        Me.ATSVbutton.Text = "ATSV"
        Me.ATSVbutton.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(37, 108)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(55, 15)
        Me.Label38.TabIndex = 19
        Me.Label38.Text = "R0 (Dev)"
        '
        'modulation
        '
        Me.modulation.Location = New System.Drawing.Point(103, 108)
        Me.modulation.Name = "modulation"
        Me.modulation.Size = New System.Drawing.Size(58, 21)
        Me.modulation.TabIndex = 18
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(17, 85)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(75, 15)
        Me.Label37.TabIndex = 17
        Me.Label37.Text = "R8 (freq adj)"
        '
        'FreqOffset
        '
        Me.FreqOffset.Location = New System.Drawing.Point(103, 85)
        Me.FreqOffset.Name = "FreqOffset"
        Me.FreqOffset.Size = New System.Drawing.Size(58, 21)
        Me.FreqOffset.TabIndex = 16
        '
        'FactoryReadButton
        '
        Me.FactoryReadButton.Location = New System.Drawing.Point(9, 188)
        Me.FactoryReadButton.Name = "FactoryReadButton"
        Me.FactoryReadButton.Size = New System.Drawing.Size(74, 27)
        Me.FactoryReadButton.TabIndex = 15
        Me.FactoryReadButton.Text = "Read Settings"
        Me.FactoryReadButton.UseVisualStyleBackColor = True
        '
        'LowBalance
        '
        Me.LowBalance.Location = New System.Drawing.Point(104, 63)
        Me.LowBalance.Name = "LowBalance"
        Me.LowBalance.Size = New System.Drawing.Size(47, 21)
        Me.LowBalance.TabIndex = 14
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(12, 64)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(80, 15)
        Me.Label36.TabIndex = 13
        Me.Label36.Text = "RL (Low bal.)"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(7, 42)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(85, 15)
        Me.Label35.TabIndex = 12
        Me.Label35.Text = "RH (High bal.)"
        '
        'HighBalance
        '
        Me.HighBalance.Location = New System.Drawing.Point(104, 40)
        Me.HighBalance.Name = "HighBalance"
        Me.HighBalance.Size = New System.Drawing.Size(47, 21)
        Me.HighBalance.TabIndex = 11
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(14, 21)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(78, 15)
        Me.Label34.TabIndex = 10
        Me.Label34.Text = "R9 (balance)"
        '
        'Balance
        '
        Me.Balance.Location = New System.Drawing.Point(103, 16)
        Me.Balance.Name = "Balance"
        Me.Balance.Size = New System.Drawing.Size(47, 21)
        Me.Balance.TabIndex = 9
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Ch5button)
        Me.GroupBox1.Controls.Add(Me.CH4button)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.SendAllButton)
        Me.GroupBox1.Controls.Add(Me.UpperButton)
        Me.GroupBox1.Controls.Add(Me.RXfreq)
        Me.GroupBox1.Controls.Add(Me.MidButton)
        Me.GroupBox1.Controls.Add(Me.TXfreq)
        Me.GroupBox1.Controls.Add(Me.LowButton)
        Me.GroupBox1.Controls.Add(Me.TestChannel)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(244, 149)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Channel"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(122, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(14, 15)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "5"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(122, 42)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(14, 15)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "4"
        '
        'Ch5button
        '
        Me.Ch5button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ch5button.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Ch5button.Location = New System.Drawing.Point(142, 16)
        Me.Ch5button.Name = "Ch5button"
        Me.Ch5button.Size = New System.Drawing.Size(96, 23)
        Me.Ch5button.TabIndex = 26
        Me.Ch5button.Text = "450.2"
        Me.Ch5button.UseVisualStyleBackColor = True
        '
        'CH4button
        '
        Me.CH4button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH4button.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.CH4button.Location = New System.Drawing.Point(142, 41)
        Me.CH4button.Name = "CH4button"
        Me.CH4button.Size = New System.Drawing.Size(96, 22)
        Me.CH4button.TabIndex = 25
        Me.CH4button.Text = "450.2"
        Me.CH4button.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(122, 115)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(14, 15)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "1"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label11.Location = New System.Drawing.Point(121, 89)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(14, 15)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "2"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(122, 65)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(14, 15)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "3"
        '
        'SendAllButton
        '
        Me.SendAllButton.Location = New System.Drawing.Point(12, 100)
        Me.SendAllButton.Name = "SendAllButton"
        Me.SendAllButton.Size = New System.Drawing.Size(72, 26)
        Me.SendAllButton.TabIndex = 21
        Me.SendAllButton.Text = "Send All"
        Me.SendAllButton.UseVisualStyleBackColor = True
        '
        'UpperButton
        '
        Me.UpperButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpperButton.Location = New System.Drawing.Point(142, 64)
        Me.UpperButton.Name = "UpperButton"
        Me.UpperButton.Size = New System.Drawing.Size(95, 22)
        Me.UpperButton.TabIndex = 20
        Me.UpperButton.Text = "470.2"
        Me.UpperButton.UseVisualStyleBackColor = True
        '
        'RXfreq
        '
        Me.RXfreq.AutoSize = True
        Me.RXfreq.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RXfreq.Location = New System.Drawing.Point(9, 70)
        Me.RXfreq.Name = "RXfreq"
        Me.RXfreq.Size = New System.Drawing.Size(56, 16)
        Me.RXfreq.TabIndex = 8
        Me.RXfreq.Text = "Label35"
        '
        'MidButton
        '
        Me.MidButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MidButton.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.MidButton.Location = New System.Drawing.Point(142, 88)
        Me.MidButton.Name = "MidButton"
        Me.MidButton.Size = New System.Drawing.Size(95, 22)
        Me.MidButton.TabIndex = 19
        Me.MidButton.Text = "460.2"
        Me.MidButton.UseVisualStyleBackColor = True
        '
        'TXfreq
        '
        Me.TXfreq.AutoSize = True
        Me.TXfreq.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXfreq.Location = New System.Drawing.Point(9, 54)
        Me.TXfreq.Name = "TXfreq"
        Me.TXfreq.Size = New System.Drawing.Size(56, 16)
        Me.TXfreq.TabIndex = 7
        Me.TXfreq.Text = "Label35"
        '
        'LowButton
        '
        Me.LowButton.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LowButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LowButton.Location = New System.Drawing.Point(142, 113)
        Me.LowButton.Name = "LowButton"
        Me.LowButton.Size = New System.Drawing.Size(95, 22)
        Me.LowButton.TabIndex = 18
        Me.LowButton.Text = "450.2"
        Me.LowButton.UseVisualStyleBackColor = False
        '
        'TestChannel
        '
        Me.TestChannel.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestChannel.Location = New System.Drawing.Point(19, 20)
        Me.TestChannel.Name = "TestChannel"
        Me.TestChannel.Size = New System.Drawing.Size(55, 31)
        Me.TestChannel.TabIndex = 5
        '
        'UnkeyButton
        '
        Me.UnkeyButton.BackColor = System.Drawing.Color.White
        Me.UnkeyButton.Location = New System.Drawing.Point(273, 120)
        Me.UnkeyButton.Name = "UnkeyButton"
        Me.UnkeyButton.Size = New System.Drawing.Size(92, 44)
        Me.UnkeyButton.TabIndex = 3
        Me.UnkeyButton.Text = "Unkey Radio"
        Me.UnkeyButton.UseVisualStyleBackColor = True
        '
        'TXsquarebutton
        '
        Me.TXsquarebutton.Location = New System.Drawing.Point(273, 65)
        Me.TXsquarebutton.Name = "TXsquarebutton"
        Me.TXsquarebutton.Size = New System.Drawing.Size(92, 24)
        Me.TXsquarebutton.TabIndex = 2
        Me.TXsquarebutton.Text = "TX Square"
        Me.TXsquarebutton.UseVisualStyleBackColor = True
        '
        'CWbutton
        '
        Me.CWbutton.Location = New System.Drawing.Point(272, 39)
        Me.CWbutton.Name = "CWbutton"
        Me.CWbutton.Size = New System.Drawing.Size(92, 24)
        Me.CWbutton.TabIndex = 1
        Me.CWbutton.Text = "TX CW"
        Me.CWbutton.UseVisualStyleBackColor = True
        '
        'TXRandomButton
        '
        Me.TXRandomButton.Location = New System.Drawing.Point(272, 15)
        Me.TXRandomButton.Name = "TXRandomButton"
        Me.TXRandomButton.Size = New System.Drawing.Size(92, 23)
        Me.TXRandomButton.TabIndex = 0
        Me.TXRandomButton.Text = "TX Random"
        Me.TXRandomButton.UseVisualStyleBackColor = True
        '
        'AdvancedLabel
        '
        Me.AdvancedLabel.AutoSize = True
        Me.AdvancedLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdvancedLabel.Location = New System.Drawing.Point(40, 3)
        Me.AdvancedLabel.Name = "AdvancedLabel"
        Me.AdvancedLabel.Size = New System.Drawing.Size(142, 24)
        Me.AdvancedLabel.TabIndex = 3
        Me.AdvancedLabel.Text = "InteractionLabel"
        '
        'RetrieveGroup
        '
        Me.RetrieveGroup.Controls.Add(Me.GPSStatisticsButton)
        Me.RetrieveGroup.Controls.Add(Me.EventCountersButton)
        Me.RetrieveGroup.Controls.Add(Me.BasicStatisticsButton)
        Me.RetrieveGroup.Location = New System.Drawing.Point(13, 23)
        Me.RetrieveGroup.Name = "RetrieveGroup"
        Me.RetrieveGroup.Size = New System.Drawing.Size(199, 109)
        Me.RetrieveGroup.TabIndex = 2
        Me.RetrieveGroup.TabStop = False
        Me.RetrieveGroup.Text = "Retrieve Information"
        '
        'GPSStatisticsButton
        '
        Me.GPSStatisticsButton.Location = New System.Drawing.Point(16, 78)
        Me.GPSStatisticsButton.Name = "GPSStatisticsButton"
        Me.GPSStatisticsButton.Size = New System.Drawing.Size(141, 24)
        Me.GPSStatisticsButton.TabIndex = 2
        Me.GPSStatisticsButton.Text = "GPS Statistics"
        Me.GPSStatisticsButton.UseVisualStyleBackColor = True
        '
        'EventCountersButton
        '
        Me.EventCountersButton.Location = New System.Drawing.Point(16, 49)
        Me.EventCountersButton.Name = "EventCountersButton"
        Me.EventCountersButton.Size = New System.Drawing.Size(141, 25)
        Me.EventCountersButton.TabIndex = 1
        Me.EventCountersButton.Text = "Event Counters"
        Me.EventCountersButton.UseVisualStyleBackColor = True
        '
        'BasicStatisticsButton
        '
        Me.BasicStatisticsButton.Location = New System.Drawing.Point(16, 19)
        Me.BasicStatisticsButton.Name = "BasicStatisticsButton"
        Me.BasicStatisticsButton.Size = New System.Drawing.Size(141, 27)
        Me.BasicStatisticsButton.TabIndex = 0
        Me.BasicStatisticsButton.Text = "Basic Statistics"
        Me.BasicStatisticsButton.UseVisualStyleBackColor = True
        '
        'StatusGroupBox
        '
        Me.StatusGroupBox.BackColor = System.Drawing.SystemColors.Control
        Me.StatusGroupBox.Controls.Add(Me.ProgressBar2)
        Me.StatusGroupBox.Controls.Add(Me.StatusTextTop)
        Me.HelpProvider1.SetHelpKeyword(Me.StatusGroupBox, "Radio Manager Status")
        Me.HelpProvider1.SetHelpNavigator(Me.StatusGroupBox, System.Windows.Forms.HelpNavigator.Index)
        Me.StatusGroupBox.Location = New System.Drawing.Point(456, 23)
        Me.StatusGroupBox.Name = "StatusGroupBox"
        Me.StatusGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.HelpProvider1.SetShowHelp(Me.StatusGroupBox, True)
        Me.StatusGroupBox.Size = New System.Drawing.Size(318, 54)
        Me.StatusGroupBox.TabIndex = 10
        Me.StatusGroupBox.TabStop = False
        Me.StatusGroupBox.Text = "Radio Manager Status"
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(9, 36)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(296, 10)
        Me.ProgressBar2.TabIndex = 4
        '
        'StatusTextTop
        '
        Me.StatusTextTop.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.StatusTextTop.AutoSize = True
        Me.StatusTextTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusTextTop.Location = New System.Drawing.Point(4, 17)
        Me.StatusTextTop.Name = "StatusTextTop"
        Me.StatusTextTop.Size = New System.Drawing.Size(41, 15)
        Me.StatusTextTop.TabIndex = 0
        Me.StatusTextTop.Text = "Status"
        Me.StatusTextTop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenDialog1"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "RMhelp.chm"
        '
        'QueueSize
        '
        Me.QueueSize.AutoSize = True
        Me.QueueSize.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.QueueSize.Location = New System.Drawing.Point(751, 92)
        Me.QueueSize.Name = "QueueSize"
        Me.QueueSize.Size = New System.Drawing.Size(52, 15)
        Me.QueueSize.TabIndex = 11
        Me.QueueSize.Text = "Label34"
        '
        'MenuStrip2
        '
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.ViewMenuItem, Me.HelpMenuItem})
        Me.MenuStrip2.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.MenuStrip2.Size = New System.Drawing.Size(817, 24)
        Me.MenuStrip2.TabIndex = 12
        Me.MenuStrip2.Text = "MenuStrip2"
        '
        'FileMenuItem
        '
        Me.FileMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadSetupMenuItem, Me.SaveSetupMenuItem, Me.WMXMenuItem, Me.UpdateFirmwareMenuItem, Me.ExitMenuItem})
        Me.FileMenuItem.Name = "FileMenuItem"
        Me.FileMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileMenuItem.Text = "&File"
        '
        'LoadSetupMenuItem
        '
        Me.LoadSetupMenuItem.Name = "LoadSetupMenuItem"
        Me.LoadSetupMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.LoadSetupMenuItem.Text = "Load Radio Setup"
        '
        'SaveSetupMenuItem
        '
        Me.SaveSetupMenuItem.Name = "SaveSetupMenuItem"
        Me.SaveSetupMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.SaveSetupMenuItem.Text = "Save Radio Setup"
        '
        'WMXMenuItem
        '
        Me.WMXMenuItem.Name = "WMXMenuItem"
        Me.WMXMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.WMXMenuItem.Text = "WMX"
        '
        'UpdateFirmwareMenuItem
        '
        Me.UpdateFirmwareMenuItem.Name = "UpdateFirmwareMenuItem"
        Me.UpdateFirmwareMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.UpdateFirmwareMenuItem.Text = "Update Firmware"
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "ExitMenuItem"
        Me.ExitMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ExitMenuItem.Text = "Exit"
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BasicMenuItem, Me.ExpertMenuItem, Me.MyIPAddressMenuItem, Me.DisplayParserTSMI})
        Me.ViewMenuItem.Name = "ViewMenuItem"
        Me.ViewMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewMenuItem.Text = "View"
        '
        'BasicMenuItem
        '
        Me.BasicMenuItem.Name = "BasicMenuItem"
        Me.BasicMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.BasicMenuItem.Text = "Basic"
        '
        'ExpertMenuItem
        '
        Me.ExpertMenuItem.Name = "ExpertMenuItem"
        Me.ExpertMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.ExpertMenuItem.Text = "Expert"
        '
        'MyIPAddressMenuItem
        '
        Me.MyIPAddressMenuItem.Name = "MyIPAddressMenuItem"
        Me.MyIPAddressMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.MyIPAddressMenuItem.Text = "My IP Address"
        '
        'DisplayParserTSMI
        '
        Me.DisplayParserTSMI.Name = "DisplayParserTSMI"
        Me.DisplayParserTSMI.Size = New System.Drawing.Size(149, 22)
        Me.DisplayParserTSMI.Text = "Display Parser"
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpContentsMenuItem, Me.ToolStripSeparator1, Me.AboutMenuItem})
        Me.HelpMenuItem.Name = "HelpMenuItem"
        Me.HelpMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenuItem.Text = "&Help"
        '
        'HelpContentsMenuItem
        '
        Me.HelpContentsMenuItem.Name = "HelpContentsMenuItem"
        Me.HelpContentsMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.HelpContentsMenuItem.Text = "&Contents"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(119, 6)
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = "AboutMenuItem"
        Me.AboutMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.AboutMenuItem.Text = "&About..."
        '
        'TimeLabel
        '
        Me.TimeLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TimeLabel.AutoSize = True
        Me.TimeLabel.Location = New System.Drawing.Point(729, 5)
        Me.TimeLabel.Name = "TimeLabel"
        Me.TimeLabel.Size = New System.Drawing.Size(35, 15)
        Me.TimeLabel.TabIndex = 13
        Me.TimeLabel.Text = "Time"
        '
        'TerminalWindow
        '
        Me.TerminalWindow.AllowDrop = True
        Me.TerminalWindow.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TerminalWindow.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TerminalWindow.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TerminalWindow.Location = New System.Drawing.Point(440, 387)
        Me.TerminalWindow.Name = "TerminalWindow"
        Me.TerminalWindow.ShellTextBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TerminalWindow.ShellTextFont = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TerminalWindow.ShellTextForeColor = System.Drawing.Color.Black
        Me.TerminalWindow.Size = New System.Drawing.Size(361, 180)
        Me.TerminalWindow.TabIndex = 14
        '
        'Manager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(817, 573)
        Me.Controls.Add(Me.TerminalWindow)
        Me.Controls.Add(Me.TimeLabel)
        Me.Controls.Add(Me.MenuStrip2)
        Me.Controls.Add(Me.QueueSize)
        Me.Controls.Add(Me.StatusGroupBox)
        Me.Controls.Add(Me.Interaction)
        Me.Controls.Add(Me.InfoBox)
        Me.Controls.Add(Me.ButtonBox)
        Me.Controls.Add(Me.Communications)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "Getting Started")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Find)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(833, 611)
        Me.Name = "Manager"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "Radio Manager"
        Me.Communications.ResumeLayout(False)
        Me.Communications.PerformLayout()
        CType(Me.StopUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.COMbits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonBox.ResumeLayout(False)
        Me.ButtonBox.PerformLayout()
        Me.InfoBox.ResumeLayout(False)
        Me.InfoBox.PerformLayout()
        Me.Interaction.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.FreqGroup.ResumeLayout(False)
        Me.FreqGroup.PerformLayout()
        CType(Me.ChannelNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SerialPortGroup.ResumeLayout(False)
        Me.SerialPortGroup.PerformLayout()
        CType(Me.CTSthresholdUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StopBitsUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumDataBits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SerTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OTAgroup.ResumeLayout(False)
        Me.OTAgroup.PerformLayout()
        CType(Me.GroupNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.RepeaterGroup.ResumeLayout(False)
        Me.RepeaterGroup.PerformLayout()
        CType(Me.RepeaterDelayUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepeaterGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AdvancedGroup1.ResumeLayout(False)
        Me.AdvancedGroup1.PerformLayout()
        CType(Me.CarrDetectLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxPacket, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PowerOutputSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GXtab.ResumeLayout(False)
        Me.GPSmodeGroup.ResumeLayout(False)
        Me.GPSmodeGroup.PerformLayout()
        Me.GPSfunctionGroup.ResumeLayout(False)
        Me.GPSfunctionGroup.PerformLayout()
        CType(Me.NMEArateUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PositionGroup.ResumeLayout(False)
        Me.PositionGroup.PerformLayout()
        Me.DigInBox.ResumeLayout(False)
        Me.DigInBox.PerformLayout()
        CType(Me.ProxTrigger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrigSpeedUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrigDXbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TDMAsettings.ResumeLayout(False)
        Me.TDMAsettings.PerformLayout()
        CType(Me.SlotNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SlotQty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IdleRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXrateUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FrameTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SlotTimeBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PLtab.ResumeLayout(False)
        Me.PLGroupBox.ResumeLayout(False)
        Me.ManDownGroup.ResumeLayout(False)
        Me.ManDownGroup.PerformLayout()
        CType(Me.ManDownTimer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecurityTab.ResumeLayout(False)
        Me.EncryptionGroup.ResumeLayout(False)
        Me.EncryptionGroup.PerformLayout()
        Me.InteractionTab.ResumeLayout(False)
        Me.InteractionTab.PerformLayout()
        Me.PingGroupBox.ResumeLayout(False)
        Me.PingGroupBox.PerformLayout()
        Me.FactoryBox.ResumeLayout(False)
        Me.FactoryBox.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PowerCalibration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CarrierDetectThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.modulation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LowBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HighBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Balance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.TestChannel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RetrieveGroup.ResumeLayout(False)
        Me.StatusGroupBox.ResumeLayout(False)
        Me.StatusGroupBox.PerformLayout()
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
