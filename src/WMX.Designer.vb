<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WMX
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.IDgroup = New System.Windows.Forms.GroupBox
        Me.AutoWMX = New System.Windows.Forms.GroupBox
        Me.CB_Filter = New System.Windows.Forms.CheckBox
        Me.AutoSendStatus = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.AutoInterval = New System.Windows.Forms.NumericUpDown
        Me.LastID = New System.Windows.Forms.TextBox
        Me.FirstID = New System.Windows.Forms.TextBox
        Me.StartAuto = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.CommandList = New System.Windows.Forms.ComboBox
        Me.SendButton = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.MessageText = New System.Windows.Forms.TextBox
        Me.FrameTypeGroup = New System.Windows.Forms.GroupBox
        Me.FrameFormat = New System.Windows.Forms.ComboBox
        Me.BinaryDebugCheck = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.DestinationBox = New System.Windows.Forms.MaskedTextBox
        Me.ErrorsGroup = New System.Windows.Forms.GroupBox
        Me.ErrCount = New System.Windows.Forms.Label
        Me.ClearButton = New System.Windows.Forms.Button
        Me.ExitButton = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.RxMessageView = New System.Windows.Forms.DataGridView
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.WMXcounttext = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.BytesInText = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.AutoSendTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.IDgroup.SuspendLayout()
        Me.AutoWMX.SuspendLayout()
        CType(Me.AutoInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.FrameTypeGroup.SuspendLayout()
        Me.ErrorsGroup.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.RxMessageView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.IDgroup)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ErrorsGroup)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ClearButton)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ExitButton)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Size = New System.Drawing.Size(524, 560)
        Me.SplitContainer1.SplitterDistance = 210
        Me.SplitContainer1.TabIndex = 1
        '
        'IDgroup
        '
        Me.IDgroup.Controls.Add(Me.AutoWMX)
        Me.IDgroup.Controls.Add(Me.Label2)
        Me.IDgroup.Controls.Add(Me.CommandList)
        Me.IDgroup.Controls.Add(Me.SendButton)
        Me.IDgroup.Controls.Add(Me.GroupBox2)
        Me.IDgroup.Controls.Add(Me.FrameTypeGroup)
        Me.IDgroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IDgroup.Location = New System.Drawing.Point(0, 0)
        Me.IDgroup.Name = "IDgroup"
        Me.IDgroup.Size = New System.Drawing.Size(524, 210)
        Me.IDgroup.TabIndex = 1
        Me.IDgroup.TabStop = False
        Me.IDgroup.Text = "WMX Transmittsion"
        '
        'AutoWMX
        '
        Me.AutoWMX.Controls.Add(Me.CB_Filter)
        Me.AutoWMX.Controls.Add(Me.AutoSendStatus)
        Me.AutoWMX.Controls.Add(Me.Label5)
        Me.AutoWMX.Controls.Add(Me.Label4)
        Me.AutoWMX.Controls.Add(Me.Label3)
        Me.AutoWMX.Controls.Add(Me.AutoInterval)
        Me.AutoWMX.Controls.Add(Me.LastID)
        Me.AutoWMX.Controls.Add(Me.FirstID)
        Me.AutoWMX.Controls.Add(Me.StartAuto)
        Me.AutoWMX.Location = New System.Drawing.Point(171, 128)
        Me.AutoWMX.Name = "AutoWMX"
        Me.AutoWMX.Size = New System.Drawing.Size(332, 74)
        Me.AutoWMX.TabIndex = 8
        Me.AutoWMX.TabStop = False
        Me.AutoWMX.Text = "Auto Send WMX"
        '
        'CB_Filter
        '
        Me.CB_Filter.AutoSize = True
        Me.CB_Filter.Location = New System.Drawing.Point(258, 41)
        Me.CB_Filter.Name = "CB_Filter"
        Me.CB_Filter.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_Filter.Size = New System.Drawing.Size(67, 17)
        Me.CB_Filter.TabIndex = 8
        Me.CB_Filter.Text = "Filter IDs"
        Me.CB_Filter.UseVisualStyleBackColor = True
        '
        'AutoSendStatus
        '
        Me.AutoSendStatus.AutoSize = True
        Me.AutoSendStatus.Location = New System.Drawing.Point(6, 58)
        Me.AutoSendStatus.Name = "AutoSendStatus"
        Me.AutoSendStatus.Size = New System.Drawing.Size(13, 13)
        Me.AutoSendStatus.TabIndex = 7
        Me.AutoSendStatus.Text = "--"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(167, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Interval (mS)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(98, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Last ID"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(40, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "First ID"
        '
        'AutoInterval
        '
        Me.AutoInterval.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.AutoInterval.Location = New System.Drawing.Point(163, 30)
        Me.AutoInterval.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.AutoInterval.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.AutoInterval.Name = "AutoInterval"
        Me.AutoInterval.Size = New System.Drawing.Size(65, 20)
        Me.AutoInterval.TabIndex = 3
        Me.AutoInterval.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'LastID
        '
        Me.LastID.Location = New System.Drawing.Point(100, 30)
        Me.LastID.Name = "LastID"
        Me.LastID.Size = New System.Drawing.Size(32, 20)
        Me.LastID.TabIndex = 2
        Me.LastID.Text = "0001"
        '
        'FirstID
        '
        Me.FirstID.Location = New System.Drawing.Point(42, 30)
        Me.FirstID.Name = "FirstID"
        Me.FirstID.Size = New System.Drawing.Size(32, 20)
        Me.FirstID.TabIndex = 1
        Me.FirstID.Text = "0001"
        '
        'StartAuto
        '
        Me.StartAuto.Location = New System.Drawing.Point(271, 14)
        Me.StartAuto.Name = "StartAuto"
        Me.StartAuto.Size = New System.Drawing.Size(54, 21)
        Me.StartAuto.TabIndex = 0
        Me.StartAuto.Text = "Start"
        Me.StartAuto.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(241, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(143, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Standard Modem Commands"
        '
        'CommandList
        '
        Me.CommandList.FormattingEnabled = True
        Me.CommandList.Location = New System.Drawing.Point(170, 100)
        Me.CommandList.Name = "CommandList"
        Me.CommandList.Size = New System.Drawing.Size(266, 21)
        Me.CommandList.TabIndex = 6
        '
        'SendButton
        '
        Me.SendButton.Location = New System.Drawing.Point(442, 95)
        Me.SendButton.Name = "SendButton"
        Me.SendButton.Size = New System.Drawing.Size(61, 34)
        Me.SendButton.TabIndex = 5
        Me.SendButton.Text = "Send"
        Me.SendButton.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.MessageText)
        Me.GroupBox2.Location = New System.Drawing.Point(168, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(335, 73)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Message or Data to send"
        '
        'MessageText
        '
        Me.MessageText.Dock = System.Windows.Forms.DockStyle.Top
        Me.MessageText.Location = New System.Drawing.Point(3, 16)
        Me.MessageText.Multiline = True
        Me.MessageText.Name = "MessageText"
        Me.MessageText.Size = New System.Drawing.Size(329, 55)
        Me.MessageText.TabIndex = 4
        '
        'FrameTypeGroup
        '
        Me.FrameTypeGroup.Controls.Add(Me.FrameFormat)
        Me.FrameTypeGroup.Controls.Add(Me.BinaryDebugCheck)
        Me.FrameTypeGroup.Controls.Add(Me.Label1)
        Me.FrameTypeGroup.Controls.Add(Me.DestinationBox)
        Me.FrameTypeGroup.Location = New System.Drawing.Point(9, 16)
        Me.FrameTypeGroup.Name = "FrameTypeGroup"
        Me.FrameTypeGroup.Size = New System.Drawing.Size(153, 170)
        Me.FrameTypeGroup.TabIndex = 2
        Me.FrameTypeGroup.TabStop = False
        Me.FrameTypeGroup.Text = "Type of WMX Frame"
        '
        'FrameFormat
        '
        Me.FrameFormat.FormattingEnabled = True
        Me.FrameFormat.Location = New System.Drawing.Point(9, 19)
        Me.FrameFormat.Name = "FrameFormat"
        Me.FrameFormat.Size = New System.Drawing.Size(138, 21)
        Me.FrameFormat.TabIndex = 6
        '
        'BinaryDebugCheck
        '
        Me.BinaryDebugCheck.AutoSize = True
        Me.BinaryDebugCheck.Location = New System.Drawing.Point(9, 130)
        Me.BinaryDebugCheck.Name = "BinaryDebugCheck"
        Me.BinaryDebugCheck.Size = New System.Drawing.Size(92, 17)
        Me.BinaryDebugCheck.TabIndex = 4
        Me.BinaryDebugCheck.Text = "Display Binary"
        Me.BinaryDebugCheck.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Destination ID"
        '
        'DestinationBox
        '
        Me.DestinationBox.Location = New System.Drawing.Point(9, 102)
        Me.DestinationBox.Name = "DestinationBox"
        Me.DestinationBox.Size = New System.Drawing.Size(82, 20)
        Me.DestinationBox.TabIndex = 2
        Me.DestinationBox.Text = "0"
        '
        'ErrorsGroup
        '
        Me.ErrorsGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ErrorsGroup.Controls.Add(Me.ErrCount)
        Me.ErrorsGroup.Location = New System.Drawing.Point(249, 301)
        Me.ErrorsGroup.Name = "ErrorsGroup"
        Me.ErrorsGroup.Size = New System.Drawing.Size(99, 35)
        Me.ErrorsGroup.TabIndex = 2
        Me.ErrorsGroup.TabStop = False
        Me.ErrorsGroup.Text = "WMX Errors"
        '
        'ErrCount
        '
        Me.ErrCount.AutoSize = True
        Me.ErrCount.Location = New System.Drawing.Point(6, 16)
        Me.ErrCount.Name = "ErrCount"
        Me.ErrCount.Size = New System.Drawing.Size(69, 13)
        Me.ErrCount.TabIndex = 0
        Me.ErrCount.Text = "WMXrxcount"
        '
        'ClearButton
        '
        Me.ClearButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClearButton.Location = New System.Drawing.Point(375, 310)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(45, 24)
        Me.ClearButton.TabIndex = 4
        Me.ClearButton.Text = "Clear"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'ExitButton
        '
        Me.ExitButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExitButton.Location = New System.Drawing.Point(442, 308)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(67, 28)
        Me.ExitButton.TabIndex = 3
        Me.ExitButton.Text = "Exit"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.RxMessageView)
        Me.GroupBox5.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(524, 294)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Received WMX Messages"
        '
        'RxMessageView
        '
        Me.RxMessageView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RxMessageView.Cursor = System.Windows.Forms.Cursors.Default
        Me.RxMessageView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RxMessageView.Location = New System.Drawing.Point(3, 16)
        Me.RxMessageView.Name = "RxMessageView"
        Me.RxMessageView.Size = New System.Drawing.Size(518, 275)
        Me.RxMessageView.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.WMXcounttext)
        Me.GroupBox4.Location = New System.Drawing.Point(144, 301)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(99, 35)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "WMX received"
        '
        'WMXcounttext
        '
        Me.WMXcounttext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.WMXcounttext.AutoSize = True
        Me.WMXcounttext.Location = New System.Drawing.Point(6, 16)
        Me.WMXcounttext.Name = "WMXcounttext"
        Me.WMXcounttext.Size = New System.Drawing.Size(69, 13)
        Me.WMXcounttext.TabIndex = 0
        Me.WMXcounttext.Text = "WMXrxcount"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.BytesInText)
        Me.GroupBox3.Location = New System.Drawing.Point(14, 301)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(124, 35)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Bytes In"
        '
        'BytesInText
        '
        Me.BytesInText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BytesInText.AutoSize = True
        Me.BytesInText.Location = New System.Drawing.Point(41, 16)
        Me.BytesInText.Name = "BytesInText"
        Me.BytesInText.Size = New System.Drawing.Size(39, 13)
        Me.BytesInText.TabIndex = 0
        Me.BytesInText.Text = "Label2"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'WMX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 560)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "WMX"
        Me.Text = "WMX Communications"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.IDgroup.ResumeLayout(False)
        Me.IDgroup.PerformLayout()
        Me.AutoWMX.ResumeLayout(False)
        Me.AutoWMX.PerformLayout()
        CType(Me.AutoInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.FrameTypeGroup.ResumeLayout(False)
        Me.FrameTypeGroup.PerformLayout()
        Me.ErrorsGroup.ResumeLayout(False)
        Me.ErrorsGroup.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.RxMessageView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents IDgroup As System.Windows.Forms.GroupBox
    Friend WithEvents FrameTypeGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SendButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents MessageText As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DestinationBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents BytesInText As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents WMXcounttext As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents RxMessageView As System.Windows.Forms.DataGridView
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CommandList As System.Windows.Forms.ComboBox
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents BinaryDebugCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ErrorsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ErrCount As System.Windows.Forms.Label
    Friend WithEvents AutoWMX As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AutoInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents LastID As System.Windows.Forms.TextBox
    Friend WithEvents FirstID As System.Windows.Forms.TextBox
    Friend WithEvents StartAuto As System.Windows.Forms.Button
    Friend WithEvents AutoSendTimer As System.Windows.Forms.Timer
    Friend WithEvents AutoSendStatus As System.Windows.Forms.Label
    Friend WithEvents FrameFormat As System.Windows.Forms.ComboBox
    Friend WithEvents CB_Filter As System.Windows.Forms.CheckBox
End Class
