<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DisplayParser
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
        Me.RTB_Parser = New System.Windows.Forms.RichTextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ClearButton = New System.Windows.Forms.Button
        Me.PauseButton = New System.Windows.Forms.Button
        Me.Parse_AUXRF = New System.Windows.Forms.RadioButton
        Me.MessageCount = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RTB_Parser
        '
        Me.RTB_Parser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RTB_Parser.Location = New System.Drawing.Point(0, 0)
        Me.RTB_Parser.Name = "RTB_Parser"
        Me.RTB_Parser.Size = New System.Drawing.Size(692, 304)
        Me.RTB_Parser.TabIndex = 0
        Me.RTB_Parser.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.MessageCount)
        Me.GroupBox1.Controls.Add(Me.ClearButton)
        Me.GroupBox1.Controls.Add(Me.PauseButton)
        Me.GroupBox1.Controls.Add(Me.Parse_AUXRF)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 310)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(680, 54)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parsing Method"
        '
        'ClearButton
        '
        Me.ClearButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ClearButton.Location = New System.Drawing.Point(589, 20)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(75, 23)
        Me.ClearButton.TabIndex = 2
        Me.ClearButton.Text = "Clear"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'PauseButton
        '
        Me.PauseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PauseButton.Location = New System.Drawing.Point(433, 19)
        Me.PauseButton.Name = "PauseButton"
        Me.PauseButton.Size = New System.Drawing.Size(75, 23)
        Me.PauseButton.TabIndex = 3
        Me.PauseButton.Text = "Button2"
        Me.PauseButton.UseVisualStyleBackColor = True
        '
        'Parse_AUXRF
        '
        Me.Parse_AUXRF.AutoSize = True
        Me.Parse_AUXRF.Location = New System.Drawing.Point(23, 20)
        Me.Parse_AUXRF.Name = "Parse_AUXRF"
        Me.Parse_AUXRF.Size = New System.Drawing.Size(64, 17)
        Me.Parse_AUXRF.TabIndex = 0
        Me.Parse_AUXRF.TabStop = True
        Me.Parse_AUXRF.Text = "AUX RF"
        Me.Parse_AUXRF.UseVisualStyleBackColor = True
        '
        'MessageCount
        '
        Me.MessageCount.AutoSize = True
        Me.MessageCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageCount.Location = New System.Drawing.Point(326, 19)
        Me.MessageCount.Name = "MessageCount"
        Me.MessageCount.Size = New System.Drawing.Size(57, 20)
        Me.MessageCount.TabIndex = 4
        Me.MessageCount.Text = "Count"
        '
        'DisplayParser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 365)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.RTB_Parser)
        Me.KeyPreview = True
        Me.Name = "DisplayParser"
        Me.Text = "Form1"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RTB_Parser As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Parse_AUXRF As System.Windows.Forms.RadioButton
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents PauseButton As System.Windows.Forms.Button
    Friend WithEvents MessageCount As System.Windows.Forms.Label
End Class
