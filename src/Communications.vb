Option Explicit On

Imports System
Imports System.IO
Imports System.Threading
Imports System.Net.Sockets
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports Microsoft.Win32
Imports System.IO.Ports
Imports System.Timers
Imports System.Collections.ObjectModel 'allows us to collect a list of object into a class object


Public Module Communications

#Region "Displays"


  Public Sub LoadComPortBox(ByVal LB As ComboBox, ByVal MaxPortsToScan As Integer)
    Dim Where As Integer = 0
    LB.Items.Clear()
    Dim LocalTryComPort As New IO.Ports.SerialPort
    For TryPort As Integer = 1 To MaxPortsToScan
      Try
        LocalTryComPort.Close()
      Catch ex As Exception
      End Try
      Try
        ' PortName cannot be changed while the port is open, so it is closed before each new name
        ' and again after the test.
        LocalTryComPort.Close()
        Dim portname As String
        portname = "COM" & Trim$(Str$(TryPort))
        Manager.StatusTextTop.Text = "Search for :" & portname
        Manager.Update()
        Manager.Refresh()
        LocalTryComPort.PortName = portname
        ' Opening the port is the test. A missing port, or one held by another program, throws and
        ' is skipped.
        LocalTryComPort.Open()
        If LocalTryComPort.IsOpen = True Then
          LB.Items.Add(portname)
          ' Where counts the ports already listed, so it is the index of the one just added, and
          ' the last port found ends up selected.
          LB.SelectedIndex = Where
          LB.ValueMember = CStr(TryPort)
          Where += 1
        End If
      Catch ex As Exception

      End Try
      Try
        LocalTryComPort.Close()
      Catch ex As Exception
      End Try
    Next TryPort
    ' The TCP methods always come after the serial ports.
    LB.Items.Add(TCPCLIENT_TXT)
    LB.Items.Add(TCPSERVER_TXT)
  End Sub
#End Region

  Public Sub ProcessNewData(ByVal SomeNewBytes() As Byte)
    Dim OneChar As Char
    Dim CharValue As Integer
    Dim NewText As String = ""

    Try


      For x As Integer = 0 To SomeNewBytes.Length - 1
        ' A failure in any window is swallowed for that byte, so the line parser below still runs.
        Try
          Dim c As Byte = SomeNewBytes(x)
          OneChar = Convert.ToChar(SomeNewBytes(x))
          CharValue = Asc(OneChar)

          'sends the character to our WMX window
          WMX.InputWMXchars(c)

          'number of characters in from Manager.  this avoids Threads coming back for this value
          NewComms.TotalBytes += 1

          ' SerialViewer -----------------------------------
          If SerialViewer.Visible = True Then SerialViewer.UpdateRXviewer(OneChar, CharValue)

          'if MainForm is not closed we need to update the parser as well.
          MyTerminal.AddText(c)

          'need to stuff our parser into it
          If Not Manager.MyDisplayParser Is Nothing Then 'for M5 this has loaded the register file and stuff.  But the radio does not have this feature
            Manager.MyDisplayParser.AddText(c)
          End If
          If Not Manager.MyFirmwareUpdate Is Nothing Then
            If Not Manager.MyFirmwareUpdate.MyXmodem Is Nothing Then
              Manager.MyFirmwareUpdate.MyXmodem.NewCharIn(c)
            End If
          End If
        Catch ex As Exception

        End Try

        ' Lines is 1-based. Lines(0) stays unused, and TotalLines 0 means no printable character
        ' has arrived yet. Bytes 0-7, 9, 11 and 12 match no case and never reach the line buffer.
        Select Case CharValue
          ' A carriage return only marks the line as ended. The next printable character opens the
          ' new line, so the finished line is still Lines(TotalLines) here, and repeated returns
          ' add no empty lines. Later checks override earlier ones, so a line holding both
          ' "Bootload" and "ERROR" reports GotError.
          Case 13 'carriage return ends a line
            NewText &= OneChar
            If NewComms.TotalLines > 0 Then
              NewComms.GotEOL = True
              If Lines(NewComms.TotalLines) = "OK" Then NewComms.Response = RadioResponses.GotOK
              If Lines(NewComms.TotalLines).Contains("Bootload") Or Lines(NewComms.TotalLines).Contains("RVBL>") Then
                NewComms.Response = RadioResponses.GotBootloadPrompt
                If Not Manager.MyFirmwareUpdate Is Nothing Then Manager.MyFirmwareUpdate.HearTheBootloader = True
              End If
              If Lines(NewComms.TotalLines) = "TIMEOUT" Then NewComms.Response = RadioResponses.GotTIMEOUT
              If InStr(Lines(NewComms.TotalLines).ToUpper, "ERROR") > 0 Then NewComms.Response = RadioResponses.GotError
              If InStr(Lines(NewComms.TotalLines).ToUpper, "</RPR>") > 0 Then
                NewComms.Response = RadioResponses.GotEndRPR
                NewComms.GotRPR = True
                NewComms.GotEOL = True
              End If
            End If
          ' This case must stay ahead of Case Is > 13, which would otherwise take the colon. A
          ' password prompt has no return after it, so it is detected here, in any case, as soon
          ' as the colon arrives. Like any printable character, it opens the first line or the
          ' next one after a return.
          Case 58 'colon, may be the end of a password prompt
            NewText &= OneChar
            If NewComms.TotalLines = 0 Or (NewComms.GotEOL And NewComms.TotalLines < Lines.GetUpperBound(0)) Then
              NewComms.TotalLines += 1
              Lines(NewComms.TotalLines) = ""
            End If
            NewComms.GotEOL = False
            If Lines(NewComms.TotalLines).Length < 200 Then
              Lines(NewComms.TotalLines) = Lines(NewComms.TotalLines) & OneChar
              NewComms.InputBytes = NewComms.InputBytes & OneChar
            End If
            If InStr(Lines(NewComms.TotalLines).ToUpper, "password:".ToUpper) > 0 Then NewComms.GotPASSprompt = True
          Case Is > 13
            NewText &= OneChar
            If NewComms.TotalLines = 0 Then
              NewComms.TotalLines = 1
              Lines(NewComms.TotalLines) = ""
            End If
            ' Once TotalLines reaches the upper bound of Lines (200), further text is appended to
            ' the last line.
            If NewComms.GotEOL And NewComms.TotalLines < Lines.GetUpperBound(0) Then
              NewComms.TotalLines += 1
              Lines(NewComms.TotalLines) = ""
            End If
            ' Each line and its share of InputBytes stop growing at 200 characters, but the extra
            ' bytes still reach the windows above.
            If Lines(NewComms.TotalLines).Length < 200 Then
              Lines(NewComms.TotalLines) = Lines(NewComms.TotalLines) & OneChar
              NewComms.InputBytes = NewComms.InputBytes & OneChar
            End If
            NewComms.GotEOL = False
          Case 10
            'line feeds are ignored
          Case 8 'backspace
            ' Only the line buffer is edited; InputBytes keeps the erased character.
            If NewComms.TotalLines > 0 AndAlso Lines(NewComms.TotalLines).Length > 0 Then Lines(NewComms.TotalLines) = Lines(NewComms.TotalLines).Remove(Lines(NewComms.TotalLines).Length - 1, 1)
        End Select
      Next

      ' Code page 28591 (ISO-8859-1) maps every byte to one character, so the terminal gets the
      ' whole chunk unchanged.
      Manager.TerminalWindow.WriteText(Encoding.GetEncoding(28591).GetString(SomeNewBytes))
      If SerialViewer.Visible = True Then SerialViewer.DataGridViewRX.Refresh()

    Catch ex As Exception

    End Try

  End Sub


#Region "Processors"
  Public Sub ProcessCommandQueue()

  End Sub

#End Region

End Module
