''' <summary>
''' Shows data from a communications pipe in a text box, either as characters or as hex bytes, and
''' sends typed keys back out through Manager.MyCommPipe. Incoming data enters through the two
''' AddText overloads, one for a string chunk and one for a single byte. Each overload appends to
''' RichTextBox1 and adds a line break when the received value matches the code picked in
''' CB_NewLine. Each then refreshes the byte counter label and trims the oldest text once it passes
''' MAX_TEXT_COUNT. Paused makes both overloads drop their input, and LastWasCR is shared between
''' them so the byte path can swallow an LF that follows a CR.
''' </summary>
Public Class TerminalForm
    Public Connected As Boolean = False
    Public Paused As Boolean = False
    ''' <summary>
    ''' Character limit for the box; each trim removes the excess plus some slack, so trimming does
    ''' not happen again on every following append.
    ''' </summary>
    Public MAX_TEXT_COUNT As Integer = 2500
    Private LastWasCR As Boolean = False
    ''' <summary>
    ''' Counts received characters until the count label is clicked; trimming or clearing the box
    ''' does not lower it.
    ''' </summary>
    Private CharCount As Long = 0     'count of bytes input

    Private Sub TerminalForm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
    End Sub

    Private Sub TerminalForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Cancelling and hiding keeps this form instance alive, so it can be shown again with
            ' its text and count. Only the user's own close is turned into a hide, so the program's
            ' exit and a Windows shutdown or log-off go through.
            If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
            e.Cancel = True 'try to avoid exit on windows close - ALT-F4
            Me.Hide()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TerminalForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            CB_NewLine.Items.Clear()
            ' Index 0 is a blank entry meaning no extra new line, and index k holds the text of
            ' k-1, so Val(SelectedItem) gives the byte value, e.g. index 14 gives 13.
            CB_NewLine.Items.Add(" ")
            For i As Integer = 0 To 255
                CB_NewLine.Items.Add(i.ToString)
            Next
            CB_NewLine.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    Public Sub AddText(ByRef t As String)
        Dim llfc, delc As Integer
        llfc = 0
        delc = 0

        If Paused Then Exit Sub
        If t Is Nothing Then Exit Sub
        If t.Length = 0 Then Exit Sub

        Try
            llfc = RichTextBox1.Lines.Count
            RichTextBox1.Text = RichTextBox1.Text & t
            ' For a string, Count is the number of characters, so a chunk of 5 characters adds 5.
            CharCount = CharCount + t.Count
            ' Reset here so that the byte overload does not drop an LF byte arriving after this
            ' chunk.
            LastWasCR = False

            UpdateByteCount()

            If RichTextBox1.Text.Count > MAX_TEXT_COUNT Then
                ' Example: with the limit at 2500 and 2600 characters of text, delc is 100 + 1000
                ' = 1100, which leaves 1500 characters and room for about 1000 more before the
                ' next trim.
                delc = (RichTextBox1.Text.Count - MAX_TEXT_COUNT) + 1000
                RichTextBox1.Text = RichTextBox1.Text.Remove(0, delc)
            End If

        Catch ex As Exception
        End Try


        If CB_NewLine.Items.Count > 0 Then      'check new line option - old was unreliable
            Try
                ' Only the last character of the chunk is tested, so a new-line code in the middle
                ' of the chunk adds nothing.
                Dim XByte As Integer = Asc(Strings.Right(t, 1))
                If CB_NewLine.SelectedIndex > 0 Then
                    Dim NLBytes As Integer = Val(CB_NewLine.SelectedItem)
                    If NLBytes = XByte Then     'add new line
                        RichTextBox1.AppendText(ControlChars.CrLf)
                    End If
                End If
            Catch ex As Exception
            End Try
        End If


    End Sub

    'this is for one byte at a time
    Public Sub AddText(ByRef B As Byte)
        Static Last As Boolean = True
        Dim siz As Integer = B
        Dim q As Integer = 0
        Dim i As Integer = 0
        Dim nls As Integer = 0
        Dim t As String
        Dim fco As Integer = 0

        Try
            If Paused Then Exit Sub
            CharCount = CharCount + 1
            If siz = 8 Then     'backspace

            End If

            'get first char
            fco = RichTextBox1.GetFirstCharIndexOfCurrentLine


            If ShowHexBox.CheckState = CheckState.Checked Then
                ' Hex gives no leading zero, so it is padded to two digits plus a space, e.g. 10
                ' becomes "0A ". In this mode control bytes are shown and not acted on.
                t = Hex(B)      'no control chars present when showing nibbles
                If t.Length = 1 Then t = "0" & t
                t = t & " "
                RichTextBox1.AppendText(t)      'write out with color
            Else
                ' The offset of 8 makes case 0 backspace (8), case 2 LF (10) and case 5 CR (13).
                Select Case siz - 8

                    Case 2    'devine LF next to a CR
                        ' An LF straight after a CR is dropped; when RXcrlfCB is checked, the CR
                        ' case has already written its own LF.
                        If LastWasCR Then
                            siz = siz
                        Else
                            t = Convert.ToChar(B)
                            RichTextBox1.AppendText(t)      'write out with color
                        End If
                        LastWasCR = False

                    Case 0 'BS backspace
                        LastWasCR = False
                        ' Backspace deletes the last character of the whole text; on an empty box
                        ' it does nothing.
                        If RichTextBox1.Text.Count > 0 Then
                            RichTextBox1.Text = RichTextBox1.Text.Remove(RichTextBox1.Text.Count - 1, 1)
                        End If
                    Case 5
                        t = Convert.ToChar(B)
                        RichTextBox1.AppendText(t)      'write out with color
                        'RXcrlf
                        If RXcrlfCB.Checked Then
                            t = Convert.ToChar(10)
                            RichTextBox1.AppendText(t)      'write out with color
                        End If
                        LastWasCR = True

                    Case Else
                        t = Convert.ToChar(B)
                        RichTextBox1.AppendText(t)      'write out with color
                        LastWasCR = False

                End Select
            End If

            If CB_NewLine.Items.Count > 0 Then      'check new line option - old was unreliable
                Try
                    If CB_NewLine.SelectedIndex > 0 Then
                        nls = Val(CB_NewLine.SelectedItem)
                        ' The test uses the raw byte, so it also fires in hex mode and breaks the
                        ' line after that byte's hex pair.
                        If nls = B Then     'add new line
                            t = Convert.ToChar(10)
                            RichTextBox1.AppendText(t)      'write out with color
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If

            UpdateByteCount()

            If RichTextBox1.Text.Count > MAX_TEXT_COUNT Then
                ' Example: 2510 characters gives q = 10 + 200 = 210, leaving 2300.
                q = (RichTextBox1.Text.Count - MAX_TEXT_COUNT) + 200
                RichTextBox1.Text = RichTextBox1.Text.Remove(0, q)   'remove top 200 chars
            End If
        Catch ex As Exception
            'log error - but continue
        End Try
    End Sub

    Public Sub UpdateByteCount()
        ByteCountText.Text = "Bytes In:" & CharCount.ToString
    End Sub

    Public Sub Clear()
        RichTextBox1.Clear()
    End Sub

    ''' <summary>
    ''' Sets only the look: the background shows the connection state and the button shows the pause
    ''' state. The Connected field is not changed here.
    ''' </summary>
    Public Sub ConnectedLook(ByVal conn As Boolean)
        Try
            If Not conn Then
                RichTextBox1.BackColor = Color.Gainsboro
            Else
                RichTextBox1.BackColor = Color.Khaki
            End If
            If Paused Then
                Pause.Text = "Un-Pause"
            Else
                Pause.Text = "Pause"
            End If
            UpdateByteCount()
        Catch ex As Exception
        End Try
    End Sub

    Sub New()
        InitializeComponent()
        RichTextBox1.Text = ""
    End Sub

    Private Sub RichTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RichTextBox1.KeyPress
        Select Case e.KeyChar
            ' Escape only clears the local view and is not sent.
            Case Chr(Keys.Escape)
                RichTextBox1.Clear()

            Case Else
                'register key press        - if connected **
                Manager.MyCommPipe.Write(e.KeyChar)
                e.Handled = True
                If LocalEchoCB.Checked Then
                    ' Echo goes through AddText, so it is dropped while paused and is subject to
                    ' trimming.
                    AddText(e.KeyChar)
                End If
        End Select
    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged

    End Sub

    Private Sub Pause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pause.Click
        ' The button caption is not changed here; it is updated only when ConnectedLook runs.
        Paused = Not Paused

    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        RichTextBox1.Clear()
    End Sub

    Private Sub PPPbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PPPbutton.Click
        Try
            Manager.MyCommPipe.Write("+++")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ByteCountText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByteCountText.Click
        Try
            ' The label keeps showing the old count until the next call to UpdateByteCount.
            CharCount = 0
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ShowHexBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHexBox.CheckedChanged
    End Sub
End Class
