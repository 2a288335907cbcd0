Public Class SerialViewer
    ''' <summary>
    ''' Loops run 0 To MAX_COLS inclusive, so each grid gets 101 columns (indices 0 to 100). The
    ''' update methods use the literals 99 and 98 instead, so scrolling stays within columns 0 to
    ''' 99.
    ''' </summary>
    Const MAX_COLS As Integer = 100
    ''' <summary>
    ''' Next RX column to fill. It reaches 100 after the hundredth character, which triggers the
    ''' shift on the next call.
    ''' </summary>
    Dim CurrentCol As Integer = 0
    ''' <summary>
    ''' Separate cursor for the TX grid, so the two streams fill and scroll independently.
    ''' </summary>
    Dim CurrentTxCol As Integer = 0
    ''' <summary>
    ''' Shared by both update methods. While True, incoming characters are discarded rather than
    ''' queued.
    ''' </summary>
    Dim Pause As Boolean = False

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'setup cells
        For i As Integer = 0 To MAX_COLS Step 1
            ' Both the column name and its header text are the index; the headers are hidden
            ' below.
            DataGridViewTX.Columns.Add(i.ToString, i.ToString)
        Next

        'add 2 rows
        DataGridViewTX.Rows.Add()
        DataGridViewTX.Rows.Add()
        DataGridViewTX.ColumnHeadersVisible = False
        DataGridViewTX.RowHeadersVisible = False

        For i As Integer = 0 To MAX_COLS Step 1
            ' Only the first two rows are seeded with zero, yet the update methods also write
            ' Rows(2), so the grid must hold a third row before data arrives.
            DataGridViewTX.Rows(0).Cells(i).Value = 0 '(ASCII Character value)
            DataGridViewTX.Rows(1).Cells(i).Value = 0 '(ASCII Character code)
            DataGridViewTX.Columns(i).Width = 40
        Next

        'do the same for the RX box
        For i As Integer = 0 To MAX_COLS Step 1
            DataGridViewRX.Columns.Add(i.ToString, i.ToString)
        Next

        'add 2 rows
        DataGridViewRX.Rows.Add()
        DataGridViewRX.Rows.Add()
        DataGridViewRX.ColumnHeadersVisible = False
        DataGridViewRX.RowHeadersVisible = False

        For i As Integer = 0 To MAX_COLS Step 1
            DataGridViewRX.Rows(0).Cells(i).Value = 0 '(ASCII Character value)
            DataGridViewRX.Rows(1).Cells(i).Value = 0 '(ASCII Character code)
            DataGridViewRX.Columns(i).Width = 40
        Next
        PausedLabel.Visible = Pause
    End Sub

    Public Sub ClearViewer()

    End Sub


    Public Sub UpdateRXviewer(ByVal Ch As Char, ByVal CharCode As Integer)
        '  CH = Character
        'CharCode = Ascii code for Character
        'C1 = Ascii character
        'C2 = Ascii character code
        'C3 = Ascii code as displayed in hex
        PausedLabel.Visible = Pause
        ' Returns before the cursor moves, so data received while paused is lost and display
        ' resumes at the same column.
        If Pause = True Then Exit Sub
        If DataGridViewRX.Rows.Count > 1 Then
            ' At 100 the strip is full: columns 1 to 99 slide left one place and the new character
            ' lands at 99. For example, the 101st byte pushes out the first and fills column 99.
            If CurrentCol > 99 Then
                'shift data
                For i As Integer = 0 To 98 Step 1
                    DataGridViewRX.Rows(0).Cells(i).Value = DataGridViewRX.Rows(0).Cells(i + 1).Value
                    ' The background colour moves with the hex cell so each highlight stays
                    ' attached to its byte.
                    DataGridViewRX.Rows(1).Cells(i).Style.BackColor = DataGridViewRX.Rows(1).Cells(i + 1).Style.BackColor
                    DataGridViewRX.Rows(1).Cells(i).Value = DataGridViewRX.Rows(1).Cells(i + 1).Value
                    DataGridViewRX.Rows(2).Cells(i).Value = DataGridViewRX.Rows(2).Cells(i + 1).Value
                Next
                CurrentCol = 99
            End If

            ' Codes below 10 are marked pink, then codes 1 to 4 are overridden to yellow, so code
            ' 3 ends yellow while 0 or 9 stay pink.
            If CharCode < 10 Then
                DataGridViewRX(CurrentCol, 1).Style.BackColor = Color.Pink
            Else
                DataGridViewRX(CurrentCol, 1).Style.BackColor = Color.White
            End If

            If CharCode = 1 Or CharCode = 2 Or CharCode = 4 Or CharCode = 3 Then
                DataGridViewRX(CurrentCol, 1).Style.BackColor = Color.Yellow
            End If

            ' Codes below 32 show "*" in the character row, but the hex and decimal rows still
            ' record them; for example, 65 gives "A", "0x41" and "65".
            If CharCode >= 32 Then
                DataGridViewRX.Rows(0).Cells(CurrentCol).Value = (Ch)
            Else
                DataGridViewRX.Rows(0).Cells(CurrentCol).Value = "*"
            End If
            DataGridViewRX.Rows(1).Cells(CurrentCol).Value = "0x" & Hex(CharCode)
            DataGridViewRX.Rows(2).Cells(CurrentCol).Value = CharCode.ToString

            CurrentCol += 1
        End If
    End Sub

    Public Sub UpdateTXviewer(ByVal Ch As Char, ByVal CharCode As Integer)
        '  CH = Character
        'CharCode = Ascii code for Character

        'C1 = Ascii character
        'C2 = Ascii character code
        'C3 = Ascii code as displayed in hex
        PausedLabel.Visible = Pause
        If Pause = True Then Exit Sub
        If DataGridViewTX.Rows.Count > 1 Then
            If CurrentTxCol > 99 Then
                'shift data
                For i As Integer = 0 To 98 Step 1
                    DataGridViewTX.Rows(0).Cells(i).Value = DataGridViewTX.Rows(0).Cells(i + 1).Value
                    DataGridViewTX.Rows(1).Cells(i).Value = DataGridViewTX.Rows(1).Cells(i + 1).Value
                    DataGridViewTX.Rows(2).Cells(i).Value = DataGridViewTX.Rows(2).Cells(i + 1).Value
                Next
                CurrentTxCol = 99
            End If

            ' Unlike the RX path, TX writes the character unfiltered and sets no colours, so its
            ' shift copies no BackColor.
            DataGridViewTX.Rows(2).Cells(CurrentTxCol).Value = CharCode.ToString
            DataGridViewTX.Rows(1).Cells(CurrentTxCol).Value = "0x" & Hex(CharCode)
            DataGridViewTX.Rows(0).Cells(CurrentTxCol).Value = (Ch)
            CurrentTxCol += 1
        End If
    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ClearButton.Click
        'clear cells and change cell back ground color
        For i As Integer = 0 To MAX_COLS Step 1
            DataGridViewTX.Rows(0).Cells(i).Value = ""
            DataGridViewTX.Rows(1).Cells(i).Value = ""
            DataGridViewTX.Rows(2).Cells(i).Value = ""
            DataGridViewRX.Rows(0).Cells(i).Value = ""
            DataGridViewRX.Rows(1).Cells(i).Value = ""
            DataGridViewRX.Rows(2).Cells(i).Value = ""
            DataGridViewRX.Rows(1).Cells(i).Style.BackColor = Color.White
        Next
        PausedLabel.Visible = Pause
        ' Resetting both cursors makes the next character start at column 0; Pause is left
        ' unchanged.
        CurrentCol = 0
        CurrentTxCol = 0
    End Sub

    Private Sub PauseButton_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles PauseButton.Click
        'toggle pause variable
        If Pause = True Then
            Pause = False
        Else
            Pause = True
        End If
        PausedLabel.Visible = Pause
    End Sub
End Class
