' A user control that sends the text of a chosen file through the SendString event, either a whole
' line at a time or one character at a time, with pauses between characters and lines. Setting
' File shows the file's icon, name and full path. The Send button starts a background thread
' running SendFile. That thread reads the file once to count its characters, then reads it again
' to raise the events and report progress through SetProgress. The shared ShouldRun flag keeps the
' loop going, and StopSend clears it to end a transfer.
Imports System.Threading
Imports System.IO
Public Class FileTransmit


    Private _file As String
    Public Property File() As String
        Get
            Return _file
        End Get
        Set(ByVal value As String)
            _file = value
            ' A path that does not exist is still stored, but the icon, name and path already
            ' shown stay unchanged.
            If My.Computer.FileSystem.FileExists(_file) Then

                Dim icn As Icon = Icon.ExtractAssociatedIcon(_file)
                If icn Is Nothing Then icn = SystemIcons.Question

                fileIconPictureBox.Image = icn.ToBitmap
                fileNameLabel.Text = Path.GetFileName(_file)
                filePathLabel.Text = Path.GetFullPath(_file)
            End If
        End Set
    End Property

    Public Delegate Sub SendStringDelegate(ByRef s As String)

    Public Event SendString As SendStringDelegate

    Public Property CharacterDelay() As Integer

    Public Property LineDelay() As Integer

    Private SendThread As System.Threading.Thread
    Private ShouldRun As Boolean = False

    Public Sub New()


        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.CharacterDelay = 20
        Me.LineDelay = 100

        ' The bound text boxes let the user edit both delays, which Thread.Sleep later takes as
        ' milliseconds (20 and 100 by default).
        characterDelayTextBox.DataBindings.Add("text", Me, "CharacterDelay", True)
        lineDelayTextBox.DataBindings.Add("text", Me, "LineDelay", True)
    End Sub

    Private Sub UIShowProgress()
        If InvokeRequired Then
            ' The worker thread calls this, and Invoke runs it on the UI thread before returning.
            Invoke(Sub() UIShowProgress())
        Else
            sendButton.Visible = False
            progressBar.Visible = True
            cancelButton.Visible = True
        End If
    End Sub

    Private Sub UIShowSend()
        If InvokeRequired Then
            Invoke(Sub() UIShowSend())
        Else
            sendButton.Visible = True
            progressBar.Visible = False
            cancelButton.Visible = False
        End If
    End Sub

    Private Delegate Sub SetProgressDelegate(ByVal Percent As Double)

    Private Sub SetProgress(ByVal Percent As Double)
        If InvokeRequired Then
            Invoke(New SetProgressDelegate(AddressOf SetProgress), Percent)
        Else
            ' The fraction is scaled to Maximum, so 0.25 of 10000 gives 2500. Counted can pass
            ' total when the added newline is longer than the file's own line ending, so the
            ' fraction is capped at 1.
            progressBar.Value = Math.Min(Percent, 1.0) * progressBar.Maximum
        End If
    End Sub


    Private Sub sendButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sendButton.Click
        'check that the file exists
        If My.Computer.FileSystem.FileExists(Me.File) Then
            UIShowProgress()

            progressBar.Value = 0
            ' Maximum is set before the thread starts, so the first progress update already uses
            ' the 10000 scale.
            progressBar.Maximum = 10000

            SendThread = New Thread(AddressOf SendFile)
            ' The flag is set before Start so the send loop does not exit at once.
            ShouldRun = True
            SendThread.Start()
        End If

    End Sub

    Private Sub cancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelButton.Click
        StopSend()
        UIShowSend()
    End Sub

    Private Sub StopSend()
        ShouldRun = False
        If Not SendThread Is Nothing AndAlso SendThread.IsAlive Then
            Try 'theres a slight chance that the send thread could stop before we can join it
                ' This waits at most one second for the worker to finish.
                SendThread.Join(1000)
            Catch
            End Try
        End If
    End Sub


    Private Sub SendFile()
        Dim sr As StreamReader = Nothing

        Try
            sr = New StreamReader(Me.File)
            Dim line As String = ""
            Dim buffer(8192) As Char

            'Count total characters first to increment progress
            Dim total As Long = 0
            Dim count As Integer = 0
            Do
                count = sr.Read(buffer, 0, buffer.Length)
                total += count
            Loop While count > 0
            ' An empty file gives a total of 1, which avoids dividing by zero.
            If total = 0 Then total = 1


            sr.Close()
            ' The file is reopened because the counting pass consumed the first reader.
            sr = New StreamReader(Me.File)

            Dim counted As Long = 0


            Do While ShouldRun And sr.Peek <> -1
                ' ReadLine strips the line ending, so Environment.NewLine is appended to give
                ' every sent line the same ending.
                line = sr.ReadLine() & Environment.NewLine

                ' With a zero character delay, the whole line goes out in one event.
                If Me.CharacterDelay = 0 Then
                    RaiseEvent SendString(line)
                    counted += line.Length
                    Me.SetProgress(counted / total)
                Else
                    Dim i As Integer = 0
                    Do While ShouldRun And i < line.Length

                        RaiseEvent SendString(line.Substring(i, 1))
                        i += 1
                        counted += 1
                        Me.SetProgress(counted / total)
                        System.Threading.Thread.Sleep(Me.CharacterDelay)
                    Loop
                End If

                ' After a cancel the line pause is skipped, so the thread ends promptly.
                If ShouldRun Then System.Threading.Thread.Sleep(Me.LineDelay)
            Loop

            sr.Close()

        Catch ex As Exception
            ' A failed read or send ends the transfer part way, and the user is told.
            MsgBox("The file could not be sent." & vbCr & ex.Message)
        Finally
            ' The file is closed and the run flag cleared before the Send button comes back, so a
            ' new transfer started from it keeps its flag.
            If sr IsNot Nothing Then sr.Close()
            ShouldRun = False
            UIShowSend()

        End Try
    End Sub

End Class
