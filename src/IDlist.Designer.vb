<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IDlist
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
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.TB_IntervalTime = New System.Windows.Forms.TextBox
        Me.LBL_IntervalCount = New System.Windows.Forms.Label
        Me.TB_Interval = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Top
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(424, 324)
        Me.DataGridView1.TabIndex = 0
        '
        'TB_IntervalTime
        '
        Me.TB_IntervalTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TB_IntervalTime.Location = New System.Drawing.Point(29, 356)
        Me.TB_IntervalTime.Name = "TB_IntervalTime"
        Me.TB_IntervalTime.Size = New System.Drawing.Size(55, 20)
        Me.TB_IntervalTime.TabIndex = 1
        '
        'LBL_IntervalCount
        '
        Me.LBL_IntervalCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBL_IntervalCount.AutoSize = True
        Me.LBL_IntervalCount.Location = New System.Drawing.Point(121, 359)
        Me.LBL_IntervalCount.Name = "LBL_IntervalCount"
        Me.LBL_IntervalCount.Size = New System.Drawing.Size(39, 13)
        Me.LBL_IntervalCount.TabIndex = 2
        Me.LBL_IntervalCount.Text = "Label1"
        '
        'TB_Interval
        '
        Me.TB_Interval.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TB_Interval.AutoSize = True
        Me.TB_Interval.Location = New System.Drawing.Point(26, 340)
        Me.TB_Interval.Name = "TB_Interval"
        Me.TB_Interval.Size = New System.Drawing.Size(42, 13)
        Me.TB_Interval.TabIndex = 3
        Me.TB_Interval.Text = "Interval"
        '
        'Timer1
        '
        '
        'IDlist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 393)
        Me.Controls.Add(Me.TB_Interval)
        Me.Controls.Add(Me.LBL_IntervalCount)
        Me.Controls.Add(Me.TB_IntervalTime)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "IDlist"
        Me.Text = "Form1"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TB_IntervalTime As System.Windows.Forms.TextBox
    Friend WithEvents LBL_IntervalCount As System.Windows.Forms.Label
    Friend WithEvents TB_Interval As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
