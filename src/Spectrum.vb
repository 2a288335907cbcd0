''' <summary>
''' Runs a stepped spectrum sweep: a timer walks an index across NumberOfFreq points, queues a tune
''' and a signal-strength request for each point, and stores the reply in the SAdata array. Each
''' reply updates that point's last and max-hold readings, can append a line to a log file, and
''' repaints the Display control. Paint draws a 10 dB grid, blue last-read bars, red max bars and a
''' marker, and records each bar's X position so a mouse click can move the marker to the nearest
''' point. StartButton toggles the sweep, and ExitSA stops the timer, restores the frequency through
''' Manager and hides the form.
''' </summary>
Public Class Spectrum

#Region "Public Types"
    ''' <summary>
    ''' One sweep point; Requested stays True from the moment its request is queued until a reply or
    ''' timeout, and Xposition is written by Display_Paint for hit-testing clicks.
    ''' </summary>
    Public Structure SAdata
        Dim Frequency As Double
        Dim MinRead As Single
        Dim MaxRead As Single
        Dim LastRead As Single
        Dim Requested As Boolean
        Dim Xposition As Integer
    End Structure
#End Region

#Region "Local Variables"
    Const MAX_RQ_WAIT As Integer = 100
    Const MAX_SA_READINGS = 50
    ''' <summary>
    ''' The bound is inclusive, so the array has 51 elements, indexes 0 to 50.
    ''' </summary>
    Private SAdisplay(MAX_SA_READINGS) As SAdata
    Private Running As Boolean
    Private CurrentReadingIndex As Integer
    ''' <summary>
    ''' Milliseconds accumulated from timer ticks since the last request or reply, used as the reply
    ''' timeout.
    ''' </summary>
    Private SpecAnTimer As Single
    ''' <summary>
    ''' Top and bottom of the vertical scale in dBm; MinAmplitude is also the floor that readings
    ''' are reset to.
    ''' </summary>
    Private MaxAmplitude As Single
    Private MinAmplitude As Single
    Private Marker As Integer
#End Region

#Region "Form Events"
    Private Sub Spectrum_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ExitSA()
    End Sub

    Private Sub Spectrum_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

    End Sub

    Private Sub Spectrum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If ConnectedInCommandMode Then
            Running = True
        Else
            Running = False
        End If
        Running = False
        ' Val gives 0 for blank or non-numeric text, so any such entry, or one below 100, falls
        ' back to 460.000.
        If Val(CenterFreq.Text) < 100 Then CenterFreq.Text = "460.000"
        MaxAmplitude = -50
        MinAmplitude = -130
        ' The timer runs even when not sweeping; its Else branch then just keeps the button label
        ' at "Start".
        SAtimer.Enabled = True
        Marker = 0
        ' Setting every reading to the floor makes each bar start with zero height.
        For I As Short = 0 To MAX_SA_READINGS
            SAdisplay(I).LastRead = MinAmplitude
            SAdisplay(I).MaxRead = MinAmplitude
            SAdisplay(I).MinRead = MinAmplitude
        Next
    End Sub

    ''' <summary>
    ''' Clears last, min and max readings back to the floor; Frequency and Requested are left as
    ''' they are.
    ''' </summary>
    Sub ResetSA()
        For I As Short = 0 To MAX_SA_READINGS
            SAdisplay(I).LastRead = MinAmplitude
            SAdisplay(I).MaxRead = MinAmplitude
            SAdisplay(I).MinRead = MinAmplitude
        Next
    End Sub

    Private Sub Display_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Display.MouseClick
        With e.Location
            Dim CursorXloc As Integer = .X
            Dim SmallerDiff As Integer = 9999
            Dim Closest As Integer = -1
            ' Uses the X positions stored by the last paint; on a tie the earlier point wins, and
            ' the marker is unchanged when no points are swept.
            For J As Decimal = 0 To NumberOfFreq.Value - 1
                If Math.Abs(SAdisplay(J).Xposition - e.Location.X) < SmallerDiff Then
                    Closest = J
                    SmallerDiff = Math.Abs(SAdisplay(J).Xposition - e.Location.X)
                End If
            Next J
            If Closest >= 0 Then
                Marker = Closest
            End If
        End With
    End Sub

    Private Sub Display_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Display.Paint
        Dim TracePen As New System.Drawing.Pen(Color.Blue, 5.0F)
        Dim GridPen As New System.Drawing.Pen(Color.Yellow, 1.0F)
        Dim MaxPen As New System.Drawing.Pen(Color.Red, 2.0F)
        Dim MarkerPen As New System.Drawing.Pen(Color.Black, 3.0F)
        Dim G As Graphics = e.Graphics
        Dim P1 As New Point(10, 10)
        Dim P2 As New Point(MAX_RQ_WAIT, 10)
        Dim MkRect As New Rectangle(-3, 0, 6, 6)
        Dim NOF As Decimal = NumberOfFreq.Value
        ' Fewer points get wider bars so the display stays readable.
        If NOF < 4 Then
            TracePen.Width = 10
        ElseIf NOF < 20 Then
            TracePen.Width = 6
        Else
            TracePen.Width = 4
        End If
        Dim SwingSpan As Single = MaxAmplitude - MinAmplitude
        ' One grid line per 10 dB: with labels -50 and -130 and a height of 400, 400 / (80 / 10)
        ' gives 50 px between lines.
        Dim WholeStep As Integer = CInt(Display.Height / ((Val(MaxLabel.Text) - Val(MinLabel.Text)) / 10))
        VertScale.Text = Str(10) & "dB/"
        Dim HorizontalStep As Integer = (Display.Width / NumberOfFreq.Value)
        ' kHz per pixel across the width less an 8 px margin.
        Dim FreqSpan As Single = Span.Value / (Display.Width - 8)
        Dim FreqWholeStep As Integer = CInt(Display.Width / 10)
        P1.X = 0
        P2.X = Display.Width
        P2.Y = 0
        Do Until P2.Y >= Display.Height
            P2.Y += WholeStep
            P1.Y = P2.Y
            G.DrawLine(GridPen, P1, P2)
        Loop
        P1.Y = 0
        P2.Y = Display.Height
        P2.X = 0
        Do Until P2.X >= Display.Width
            P2.X += FreqWholeStep
            P1.X = P2.X
            G.DrawLine(GridPen, P1, P2)
        Loop
        For J As Integer = 0 To NumberOfFreq.Value - 1
            P1.Y = Display.Height - 1
            Try
                If Channelized.Checked Then
                    ' Channelized points are spread evenly over the left half of the width.
                    P1.X = CInt(J / NumberOfFreq.Value * (Display.Width / 2))
                Else
                    ' Offset from centre in kHz over kHz per pixel: width 408, span 100 gives 0.25
                    ' kHz/px, so 459.95 MHz sits at -50 / 0.25 + 204 = 4.
                    P1.X = Int((SAdisplay(J).Frequency - Val(CenterFreq.Text)) * 1000 / FreqSpan) + Display.Width / 2
                End If
            Catch ex As Exception

            End Try
            P2.X = P1.X
            ' With the range -130 to -50 (swing 80), a -90 dBm reading maps to height / 2, and a
            ' reading at the floor gives a bar of no length.
            P2.Y = Display.Height + Display.Height * (MinAmplitude - SAdisplay(J).LastRead) / SwingSpan
            G.DrawLine(TracePen, P1, P2)
            SAdisplay(J).Xposition = P2.X
            ' The marker is a 10 px black tick across the top of its bar, with its frequency and
            ' reading copied to MarkerLabel.
            If J = Marker Then
                MkRect.X = P2.X
                MkRect.Y = P2.Y
                Try
                    MarkerLabel.Text = Format(SAdisplay(J).Frequency, "##0.000MHz") & " (" & Format(SAdisplay(J).LastRead, "##0.0") & "dBm)"
                    P1 = P2
                    P1.X -= 5
                    P2.X += 5
                    G.DrawLine(MarkerPen, P1, P2)
                Catch ex As Exception
                    MarkerLabel.Text = "?"
                End Try
            End If
        Next J
        ' Second pass draws the red max-hold bars from the same base, over the blue last-read
        ' bars.
        For J As Integer = 0 To NumberOfFreq.Value - 1
            P1.Y = Display.Height - 1
            Try
                If Channelized.Checked Then
                    P1.X = CInt(J / NumberOfFreq.Value * (Display.Width / 2))
                Else
                    P1.X = Int((SAdisplay(J).Frequency - Val(CenterFreq.Text)) * 1000 / FreqSpan) + Display.Width / 2
                End If
            Catch ex As Exception
            End Try

            P2.X = P1.X
            P2.Y = Display.Height + Display.Height * (MinAmplitude - SAdisplay(J).MaxRead) / SwingSpan
            Try
                G.DrawLine(MaxPen, P1, P2)
            Catch ex As Exception
            End Try

        Next
        If Channelized.Checked Then
            KHZperDiv.Text = "Channels"
            KHZperFreq.Text = "Channels"
        Else
            KHZperDiv.Text = Format(Span.Value / 10, "##0.#") & "kHz/div"
            ' N points span N - 1 steps, as the sweep spaces them.
            KHZperFreq.Text = Format(Span.Value / Math.Max(NumberOfFreq.Value - 1, 1), "##0.#") & "kHz per freq."

        End If
        TracePen.Dispose()
        GridPen.Dispose()
        MaxPen.Dispose()
        MarkerPen.Dispose()
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Display.Refresh()
    End Sub
#End Region

    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        ' Starting or stopping restarts the sweep at point 0 and clears the reply flag so an old
        ' reply is not taken as the first reading.
        CurrentReadingIndex = 0
        Manager.RSSIval.Tag = False
        SpecAnTimer = 0
        If Not Running Then
            StartButton.Text = "Stop"
            Running = True
            SAtimer.Enabled = True
        Else
            StartButton.Text = "Start"
            Running = False
            SAtimer.Enabled = False
        End If
    End Sub


    Private Sub SAtimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SAtimer.Tick
        SpecAnTimer += SAtimer.Interval
        SAstatus.Text = Str(CurrentReadingIndex)
        Dim SpanStep As Single
        Try
            ' Span is in kHz and frequencies in MHz: span 100 with 11 points gives 100 / 10000 =
            ' 0.01 MHz per step; with one point the divisor is zero and the step becomes 0.
            SpanStep = Span.Value / (1000 * (NumberOfFreq.Value - 1))
        Catch ex As Exception
            SpanStep = 0
        End Try
        If Running Then
            StartButton.Text = "Stop"
            ' A request is queued only once per point; later ticks just wait for the reply or the
            ' timeout.
            If Not SAdisplay(CurrentReadingIndex).Requested Then
                If Channelized.Checked Then
                    ' Channelized mode fixes the sweep at six channels, selecting channel index +
                    ' 1 and storing that number as a provisional frequency.
                    NumberOfFreq.Value = 6
                    PutInCommandQueue("ATHP", CStr(CurrentReadingIndex + 1))
                    PutInCommandQueue("ATFR", "")
                    SAdisplay(CurrentReadingIndex).Frequency = CurrentReadingIndex + 1
                Else
                    ' Points are centred on CenterFreq: with centre 460.000, step 0.01 and 11
                    ' points, index 0 gives 460 + 0.01 * (0 - 5) = 459.950.
                    SAdisplay(CurrentReadingIndex).Frequency = Val(CenterFreq.Text) + _
                         SpanStep * (CurrentReadingIndex - (NumberOfFreq.Value - 1) / 2)
                    Dim Fstring As String = Format(SAdisplay(CurrentReadingIndex).Frequency, "##0.000")
                    PutInCommandQueue("ATFR", Fstring)
                End If
                PutInCommandQueue("ATRQ", "")
                SAdisplay(CurrentReadingIndex).Requested = True
                Manager.RSSIval.Tag = False
                SpecAnTimer = 0
            End If
            ' A True tag marks a fresh signal-strength reply in Manager.RSSIval.
            If Manager.RSSIval.Tag = True Then
                Try
                    SAdisplay(CurrentReadingIndex).LastRead = Val(Manager.RSSIval.Text)
                Catch ex As Exception
                    SAdisplay(CurrentReadingIndex).LastRead = -127
                End Try
                ' Max-hold only rises; ResetSA is what lowers it.
                If SAdisplay(CurrentReadingIndex).MaxRead < SAdisplay(CurrentReadingIndex).LastRead Then
                    SAdisplay(CurrentReadingIndex).MaxRead = SAdisplay(CurrentReadingIndex).LastRead
                End If
                If Channelized.Checked Then
                    ' The actual receive frequency replaces the channel number, divided by
                    ' 1,000,000 to match the MHz units of swept points.
                    SAdisplay(CurrentReadingIndex).Frequency = LastRXfreq / 1000000
                End If
                If DiskLogCheck.Checked Then
                    FileLabel.Text = LogFilePath & LogFileName
                    SaveSpectrumData(LogFileName, SAdisplay(CurrentReadingIndex), CurrentReadingIndex)
                Else
                    FileLabel.Text = ""
                End If
                SAdisplay(CurrentReadingIndex).Requested = False
                CurrentReadingIndex += 1
                SpecAnTimer = 0
                Display.Refresh()
            End If
            ' After more than 100 ms with no reply the point is skipped and keeps its previous
            ' readings.
            If SpecAnTimer > 100 Then
                SAdisplay(CurrentReadingIndex).Requested = False
                CurrentReadingIndex += 1
                SpecAnTimer = 0
                Display.Refresh()
            End If
        Else
            SpecAnTimer = 0
            StartButton.Text = "Start"
        End If
        ' After the last point the sweep wraps to point 0 and clears its flag so the next tick
        ' requests it again.
        If CurrentReadingIndex >= NumberOfFreq.Value Then
            CurrentReadingIndex = 0
            SAdisplay(CurrentReadingIndex).Requested = False
        End If
    End Sub

    Private Sub SaveSpectrumData(ByVal Fname As String, ByRef Reading As SAdata, ByVal I As Integer)
        Try
            If Not My.Computer.FileSystem.DirectoryExists(LogFilePath) Then _
            My.Computer.FileSystem.CreateDirectory(LogFilePath)
            ' Closing file number 16 first avoids an error if it was left open.
            FileClose(16)
            FileOpen(16, LogFilePath & LogFileName, OpenMode.Append)
            ' Each log line is timestamp, 1-based point number, frequency and last reading,
            ' comma-separated.
            Dim FString As String = Now().ToString & ", " & (I + 1).ToString & _
            ", " & CStr(Reading.Frequency) & ", " & CStr(Reading.LastRead)
            PrintLine(16, FString)
        Catch ex As Exception

        End Try
        FileClose(16)
    End Sub

    Private Sub ResetMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetMax.Click
        ResetSA()
    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        ExitSA()
    End Sub

    Public Sub ExitSA()
        ' Hiding rather than closing keeps the form and its readings for the next time it is
        ' shown.
        Manager.RestoreFrequency()
        SAtimer.Enabled = False
        Me.Hide()
    End Sub

    Private Sub Spectrum_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub

    Private Sub DiskLogCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiskLogCheck.CheckedChanged

    End Sub
End Class
