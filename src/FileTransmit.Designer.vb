<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileTransmit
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.characterDelayTextBox = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lineDelayTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.progressBar = New System.Windows.Forms.ProgressBar()
        Me.fileIconPictureBox = New System.Windows.Forms.PictureBox()
        Me.filePathLabel = New System.Windows.Forms.Label()
        Me.fileNameLabel = New System.Windows.Forms.Label()
        Me.sendButton = New System.Windows.Forms.Button()
        Me.cancelButton = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.fileIconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSize = True
        Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.characterDelayTextBox)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lineDelayTextBox)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 112)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 91)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "File Transfer Settings"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Character Delay"
        '
        'characterDelayTextBox
        '
        Me.characterDelayTextBox.Location = New System.Drawing.Point(126, 26)
        Me.characterDelayTextBox.Name = "characterDelayTextBox"
        Me.characterDelayTextBox.Size = New System.Drawing.Size(100, 20)
        Me.characterDelayTextBox.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(232, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(22, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "mS"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Line Delay"
        '
        'lineDelayTextBox
        '
        Me.lineDelayTextBox.Location = New System.Drawing.Point(126, 52)
        Me.lineDelayTextBox.Name = "lineDelayTextBox"
        Me.lineDelayTextBox.Size = New System.Drawing.Size(100, 20)
        Me.lineDelayTextBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(232, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "mS"
        '
        'progressBar
        '
        Me.progressBar.Location = New System.Drawing.Point(41, 83)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(202, 23)
        Me.progressBar.TabIndex = 1
        Me.progressBar.Visible = False
        '
        'fileIconPictureBox
        '
        Me.fileIconPictureBox.Location = New System.Drawing.Point(12, 13)
        Me.fileIconPictureBox.Name = "fileIconPictureBox"
        Me.fileIconPictureBox.Size = New System.Drawing.Size(64, 64)
        Me.fileIconPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.fileIconPictureBox.TabIndex = 2
        Me.fileIconPictureBox.TabStop = False
        '
        'filePathLabel
        '
        Me.filePathLabel.AutoEllipsis = True
        Me.filePathLabel.Location = New System.Drawing.Point(82, 13)
        Me.filePathLabel.Name = "filePathLabel"
        Me.filePathLabel.Size = New System.Drawing.Size(190, 25)
        Me.filePathLabel.TabIndex = 3
        Me.filePathLabel.Text = "C:\Path\To\File"
        Me.filePathLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fileNameLabel
        '
        Me.fileNameLabel.AutoEllipsis = True
        Me.fileNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fileNameLabel.Location = New System.Drawing.Point(82, 45)
        Me.fileNameLabel.Name = "fileNameLabel"
        Me.fileNameLabel.Size = New System.Drawing.Size(190, 32)
        Me.fileNameLabel.TabIndex = 4
        Me.fileNameLabel.Text = "FileName.txt"
        Me.fileNameLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'sendButton
        '
        Me.sendButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sendButton.Location = New System.Drawing.Point(87, 83)
        Me.sendButton.Name = "sendButton"
        Me.sendButton.Size = New System.Drawing.Size(110, 23)
        Me.sendButton.TabIndex = 5
        Me.sendButton.Text = "Send"
        Me.sendButton.UseVisualStyleBackColor = True
        '
        'cancelButton
        '
        Me.cancelButton.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cancelButton.FlatAppearance.BorderSize = 0
        Me.cancelButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cancelButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cancelButton.ForeColor = System.Drawing.Color.Red
        Me.cancelButton.Location = New System.Drawing.Point(249, 83)
        Me.cancelButton.Name = "cancelButton"
        Me.cancelButton.Size = New System.Drawing.Size(23, 23)
        Me.cancelButton.TabIndex = 6
        Me.cancelButton.Text = "✘"
        Me.cancelButton.UseVisualStyleBackColor = True
        Me.cancelButton.Visible = False
        '
        'FileTransmit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 212)
        Me.Controls.Add(Me.cancelButton)
        Me.Controls.Add(Me.sendButton)
        Me.Controls.Add(Me.fileNameLabel)
        Me.Controls.Add(Me.filePathLabel)
        Me.Controls.Add(Me.fileIconPictureBox)
        Me.Controls.Add(Me.progressBar)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FileTransmit"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Send File"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.fileIconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents characterDelayTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lineDelayTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents progressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents fileIconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents filePathLabel As System.Windows.Forms.Label
    Friend WithEvents fileNameLabel As System.Windows.Forms.Label
    Friend WithEvents sendButton As System.Windows.Forms.Button
    Friend WithEvents cancelButton As System.Windows.Forms.Button
End Class
