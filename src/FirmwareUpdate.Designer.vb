<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FirmwareUpdate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.StopButton = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.SkipInitBox = New System.Windows.Forms.CheckBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.TransferStatusText = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.BlockErrBox = New System.Windows.Forms.TextBox
        Me.BlockCountLabel = New System.Windows.Forms.Label
        Me.BlockCountBox = New System.Windows.Forms.TextBox
        Me.ProtocolBox = New System.Windows.Forms.Label
        Me.StateBox = New System.Windows.Forms.TextBox
        Me.BytesSentBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.CurrentRev = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.BootloadTypeBox = New System.Windows.Forms.TextBox
        Me.FileNameBox = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.FileSizeTxt = New System.Windows.Forms.Label
        Me.ChangeFileButton = New System.Windows.Forms.Button
        Me.SendFirmwareButton = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BootStateText = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'StopButton
        '
        Me.StopButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StopButton.Location = New System.Drawing.Point(225, 351)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(56, 23)
        Me.StopButton.TabIndex = 0
        Me.StopButton.Text = "Stop"
        Me.StopButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SkipInitBox)
        Me.GroupBox1.Controls.Add(Me.ProgressBar1)
        Me.GroupBox1.Controls.Add(Me.TransferStatusText)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.BlockErrBox)
        Me.GroupBox1.Controls.Add(Me.BlockCountLabel)
        Me.GroupBox1.Controls.Add(Me.BlockCountBox)
        Me.GroupBox1.Controls.Add(Me.ProtocolBox)
        Me.GroupBox1.Controls.Add(Me.StateBox)
        Me.GroupBox1.Controls.Add(Me.BytesSentBox)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(1, 184)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(290, 149)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Transfer Status"
        '
        'SkipInitBox
        '
        Me.SkipInitBox.AutoSize = True
        Me.SkipInitBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SkipInitBox.Location = New System.Drawing.Point(170, 105)
        Me.SkipInitBox.Name = "SkipInitBox"
        Me.SkipInitBox.Size = New System.Drawing.Size(104, 17)
        Me.SkipInitBox.TabIndex = 14
        Me.SkipInitBox.Text = "Skip Initialization"
        Me.SkipInitBox.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(199, 125)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(75, 18)
        Me.ProgressBar1.TabIndex = 16
        '
        'TransferStatusText
        '
        Me.TransferStatusText.Location = New System.Drawing.Point(12, 19)
        Me.TransferStatusText.Name = "TransferStatusText"
        Me.TransferStatusText.ReadOnly = True
        Me.TransferStatusText.Size = New System.Drawing.Size(272, 20)
        Me.TransferStatusText.TabIndex = 15
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 105)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Block Errors"
        '
        'BlockErrBox
        '
        Me.BlockErrBox.Location = New System.Drawing.Point(11, 121)
        Me.BlockErrBox.Name = "BlockErrBox"
        Me.BlockErrBox.ReadOnly = True
        Me.BlockErrBox.Size = New System.Drawing.Size(59, 20)
        Me.BlockErrBox.TabIndex = 13
        '
        'BlockCountLabel
        '
        Me.BlockCountLabel.AutoSize = True
        Me.BlockCountLabel.Location = New System.Drawing.Point(107, 61)
        Me.BlockCountLabel.Name = "BlockCountLabel"
        Me.BlockCountLabel.Size = New System.Drawing.Size(65, 13)
        Me.BlockCountLabel.TabIndex = 12
        Me.BlockCountLabel.Text = "Block Count"
        '
        'BlockCountBox
        '
        Me.BlockCountBox.Location = New System.Drawing.Point(116, 73)
        Me.BlockCountBox.Name = "BlockCountBox"
        Me.BlockCountBox.ReadOnly = True
        Me.BlockCountBox.Size = New System.Drawing.Size(46, 20)
        Me.BlockCountBox.TabIndex = 11
        '
        'ProtocolBox
        '
        Me.ProtocolBox.AutoSize = True
        Me.ProtocolBox.Location = New System.Drawing.Point(205, 58)
        Me.ProtocolBox.Name = "ProtocolBox"
        Me.ProtocolBox.Size = New System.Drawing.Size(46, 13)
        Me.ProtocolBox.TabIndex = 10
        Me.ProtocolBox.Text = "Protocol"
        '
        'StateBox
        '
        Me.StateBox.Location = New System.Drawing.Point(178, 73)
        Me.StateBox.Name = "StateBox"
        Me.StateBox.ReadOnly = True
        Me.StateBox.Size = New System.Drawing.Size(106, 20)
        Me.StateBox.TabIndex = 9
        '
        'BytesSentBox
        '
        Me.BytesSentBox.Location = New System.Drawing.Point(12, 73)
        Me.BytesSentBox.Name = "BytesSentBox"
        Me.BytesSentBox.ReadOnly = True
        Me.BytesSentBox.Size = New System.Drawing.Size(92, 20)
        Me.BytesSentBox.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Bytes Transferred"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CurrentRev
        '
        Me.CurrentRev.Location = New System.Drawing.Point(166, 13)
        Me.CurrentRev.Name = "CurrentRev"
        Me.CurrentRev.ReadOnly = True
        Me.CurrentRev.Size = New System.Drawing.Size(53, 20)
        Me.CurrentRev.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(153, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Device's Current Firmware Rev"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Bootloader Type"
        '
        'BootloadTypeBox
        '
        Me.BootloadTypeBox.Location = New System.Drawing.Point(116, 39)
        Me.BootloadTypeBox.Name = "BootloadTypeBox"
        Me.BootloadTypeBox.ReadOnly = True
        Me.BootloadTypeBox.Size = New System.Drawing.Size(91, 20)
        Me.BootloadTypeBox.TabIndex = 6
        '
        'FileNameBox
        '
        Me.FileNameBox.BackColor = System.Drawing.Color.SkyBlue
        Me.FileNameBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FileNameBox.Location = New System.Drawing.Point(3, 44)
        Me.FileNameBox.Multiline = True
        Me.FileNameBox.Name = "FileNameBox"
        Me.FileNameBox.ReadOnly = True
        Me.FileNameBox.Size = New System.Drawing.Size(267, 55)
        Me.FileNameBox.TabIndex = 9
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.FileSizeTxt)
        Me.GroupBox2.Controls.Add(Me.ChangeFileButton)
        Me.GroupBox2.Controls.Add(Me.FileNameBox)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 76)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(273, 102)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Firmware File"
        '
        'FileSizeTxt
        '
        Me.FileSizeTxt.AutoSize = True
        Me.FileSizeTxt.Location = New System.Drawing.Point(10, 21)
        Me.FileSizeTxt.Name = "FileSizeTxt"
        Me.FileSizeTxt.Size = New System.Drawing.Size(27, 13)
        Me.FileSizeTxt.TabIndex = 11
        Me.FileSizeTxt.Text = "Size"
        '
        'ChangeFileButton
        '
        Me.ChangeFileButton.Location = New System.Drawing.Point(143, 16)
        Me.ChangeFileButton.Name = "ChangeFileButton"
        Me.ChangeFileButton.Size = New System.Drawing.Size(96, 21)
        Me.ChangeFileButton.TabIndex = 10
        Me.ChangeFileButton.Text = "Change File"
        Me.ChangeFileButton.UseVisualStyleBackColor = True
        '
        'SendFirmwareButton
        '
        Me.SendFirmwareButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SendFirmwareButton.Location = New System.Drawing.Point(12, 350)
        Me.SendFirmwareButton.Name = "SendFirmwareButton"
        Me.SendFirmwareButton.Size = New System.Drawing.Size(193, 24)
        Me.SendFirmwareButton.TabIndex = 12
        Me.SendFirmwareButton.Text = "Send New Firmware to Radio"
        Me.SendFirmwareButton.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'BootStateText
        '
        Me.BootStateText.AutoSize = True
        Me.BootStateText.Location = New System.Drawing.Point(212, 43)
        Me.BootStateText.Name = "BootStateText"
        Me.BootStateText.Size = New System.Drawing.Size(52, 13)
        Me.BootStateText.TabIndex = 13
        Me.BootStateText.Text = "Bootstate"
        '
        'FirmwareUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(293, 386)
        Me.Controls.Add(Me.BootStateText)
        Me.Controls.Add(Me.SendFirmwareButton)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.BootloadTypeBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CurrentRev)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StopButton)
        Me.Name = "FirmwareUpdate"
        Me.Text = "Firmware Update"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StopButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CurrentRev As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BootloadTypeBox As System.Windows.Forms.TextBox
    Friend WithEvents BytesSentBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FileNameBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ChangeFileButton As System.Windows.Forms.Button
    Friend WithEvents SendFirmwareButton As System.Windows.Forms.Button
    Friend WithEvents ProtocolBox As System.Windows.Forms.Label
    Friend WithEvents StateBox As System.Windows.Forms.TextBox
    Friend WithEvents BlockCountLabel As System.Windows.Forms.Label
    Friend WithEvents BlockCountBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BlockErrBox As System.Windows.Forms.TextBox
    Friend WithEvents TransferStatusText As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents FileSizeTxt As System.Windows.Forms.Label
    Friend WithEvents BootStateText As System.Windows.Forms.Label
    Friend WithEvents SkipInitBox As System.Windows.Forms.CheckBox
End Class
