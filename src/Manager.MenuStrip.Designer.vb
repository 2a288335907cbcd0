Partial Class Manager
    Inherits System.Windows.Forms.Form

    Friend WithEvents LEDcombo As System.Windows.Forms.ComboBox
    Friend WithEvents ListenIDlabel As System.Windows.Forms.Label
    Friend WithEvents ListenAddr As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaxPacketLabel As System.Windows.Forms.Label
    Friend WithEvents OTAlabel As System.Windows.Forms.Label
    Friend WithEvents LEDlabel As System.Windows.Forms.Label
    Friend WithEvents SleepModeLabel As System.Windows.Forms.Label
    Friend WithEvents IOModeLabel As System.Windows.Forms.Label
    Friend WithEvents CarrDetectLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents CarrDetLabel As System.Windows.Forms.Label
    Friend WithEvents CharEcho As System.Windows.Forms.CheckBox
    Friend WithEvents SingleHopCB As System.Windows.Forms.CheckBox
    Friend WithEvents CDoperationCombo As System.Windows.Forms.ComboBox
    Friend WithEvents CDoperationLabel As System.Windows.Forms.Label
    Friend WithEvents RepeaterDelayUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents RptDelayLabel As System.Windows.Forms.Label
    Friend WithEvents MenuStrip2 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadSetupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveSetupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WMXMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateFirmwareMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasicMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpertMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MyIPAddressMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpContentsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OFFbutton As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents StopUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents ParityCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Trig1CLB As System.Windows.Forms.CheckedListBox
    Friend WithEvents Trig2CLB As System.Windows.Forms.CheckedListBox
    Friend WithEvents In2Text As System.Windows.Forms.Label
    Friend WithEvents In1text As System.Windows.Forms.Label
    Friend WithEvents EncryptionLabel As System.Windows.Forms.Label
    Friend WithEvents EncryptionDD As System.Windows.Forms.ComboBox
    Friend WithEvents CTSthrLabel As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CTSthresholdUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents TimeLabel As System.Windows.Forms.Label
    Friend WithEvents RepeaterWarningBox As System.Windows.Forms.TextBox
    Friend WithEvents DisplayParserTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TB_IO_CD As System.Windows.Forms.Label
    Friend WithEvents TB_IO_CTS As System.Windows.Forms.Label
    Friend WithEvents TB_IO_DSR As System.Windows.Forms.Label
    Friend WithEvents CB_DTROn As System.Windows.Forms.CheckBox
    Friend WithEvents CB_RTSOn As System.Windows.Forms.CheckBox

End Class
