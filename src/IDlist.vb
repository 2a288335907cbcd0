''' <summary>
''' Small window that counts timer ticks; the tick length in seconds is set from the text box.
''' </summary>
Public Class IDlist
    Public NumOfIntervals As Integer = 0
    Public IntervalSize As Single = 10
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Timer1.Interval = IntervalSize * 1000
        ' The interval is stored in seconds and the timer takes milliseconds, so the default 10
        ' becomes 10000.
        Timer1.Start()
        TB_IntervalTime.Text = IntervalSize.ToString

    End Sub

    Private Sub IDlist_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Closing only hides the window, so the timer and the count keep running and the same
            ' instance can be shown again.
            Me.Hide()
            e.Cancel = True
        Catch ex As Exception

        End Try


    End Sub
    Private Sub IDlist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            NumOfIntervals += 1
            LBL_IntervalCount.Text = NumOfIntervals.ToString

        Catch ex As Exception

        End Try
    End Sub

    Private Sub TB_IntervalTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_IntervalTime.TextChanged
        Dim ITtemp As Single

        Try
            ITtemp = Convert.ToSingle(TB_IntervalTime.Text)
        Catch ex As Exception
            ITtemp = 0

        End Try
        ' Text that is empty, not a number, 0.1 seconds or less, or more seconds than the timer can
        ' count in ms is ignored and the previous interval stays; "2.5" gives 2500 ms.
        If ITtemp > 0.1 And ITtemp <= Integer.MaxValue / 1000 Then
            IntervalSize = ITtemp
            Timer1.Interval = IntervalSize * 1000
        End If
    End Sub

    Private Sub IDlist_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Leaves 100 pixels below the grid for the interval controls.
        DataGridView1.Height = Me.Height - 100
    End Sub

End Class
