' A window that takes a byte stream one byte at a time, frames it into AUXRF packets and lists
' each packet byte by byte, with decoded fields, in the RTB_Parser text box. AddText counts each
' byte and hands it to ParseAUXrf. That state machine keeps the packet being built in static
' locals and calls DisplayAUXpacket once the byte after a terminator arrives. The pause button,
' the P key and F12 all toggle the shared paused flag. While it is set, incoming bytes are dropped
' before counting. Closing only hides the form, so the parser state survives until the window is
' shown again.
Imports System.Windows.Forms
Public Class DisplayParser

    ''' <summary>
    ''' While True, AddText returns at once, so bytes arriving during a pause are neither counted
    ''' nor parsed and never reach the packet being built.
    ''' </summary>
    Public paused As Boolean = False
    ''' <summary>
    ''' Bytes accepted by AddText while not paused; the window title shows it after each packet is
    ''' listed.
    ''' </summary>
    Public CharCount As Integer = 0
    Public LastWasCR As Boolean = False
    Public MAX_TEXT_COUNT As Integer = 20000
    ' ------------------------------------
    '
    '  Parser for AUXRF reports handed from MCU Processor
    ' Mimic code from MCU
    '
    ' ---------------------------------------------------

    Public Enum AUX_P_STATES
        ''' <summary>
        ''' Each of the five states from LOOK_FUNC to LOOK_SIGQUAL advances after one stored byte.
        ''' From there on, LOOK_DD1 and LOOK_DD2 alternate on every byte until a value of 4 or less
        ''' is seen.
        ''' </summary>
        LOOK_START = 0
        LOOK_FUNC
        LOOK_COMAND
        LOOK_PARM
        LOOK_PROTOFLAG     ' Protocol flag response to inquire
        LOOK_RSSI
        LOOK_SIGQUAL
        LOOK_DD1
        LOOK_DD2
        FOUND_EOT
    End Enum
    ''' <summary>
    ''' Shared between calls of ParseAUXrf; it is reset to LOOK_START only when a packet is listed.
    ''' </summary>
    Public ParseState As AUX_P_STATES = AUX_P_STATES.LOOK_START

    Public Enum Protocols
        AUXRF = 0
    End Enum
    ''' <summary>
    ''' Chooses the parser in AddText; DisplayParser_Load sets it to AUXRF.
    ''' </summary>
    Public ParserProtocol As Protocols

    ' =========================================
    ' Adds <b> to stream, filling fields
    ' ==========================================
    Public Sub AddText(ByRef B As Byte)
        Dim ch As Integer = B
        Dim i As Integer = 0
        Static j As Boolean = True

        Try


            ' Returning here also skips the CharCount increment, so the title count excludes
            ' paused bytes.
            If paused Then Return

            CharCount += 1
            ' AUXRF is the only protocol dispatched, so any other value leaves the byte counted
            ' but unparsed.
            Select Case ParserProtocol

                Case Protocols.AUXRF
                    ParseAUXrf(B)
            End Select

            If (ch = 8) Then  ' got a backspace

            End If

        Catch ex As Exception

        End Try
    End Sub

    ' =================================================
    '
    ' Parse for AUXRF data
    '
    ' =================================================

    Public Sub ParseAUXrf(ByRef B As Byte)
        ' The statics persist between calls on this form instance. j is both the next write index
        ' into k and the number of bytes stored. k holds the current packet with SOH at k(0), and
        ' Count is the number of packets listed.
        Static j As Integer = 0
        Static k(500) As Byte
        Static StartFound As Boolean = False
        Static Count As Integer = 0

        Try
            ' Until a byte of value 1 (SOH) arrives, every byte is discarded and the buffer stays
            ' empty.
            If Not StartFound Then
                If B = 1 Then      ' SOH
                    StartFound = True
                    k(0) = 1
                    j = 1
                    ParseState = AUX_P_STATES.LOOK_FUNC
                Else
                    j = 0
                    k(0) = 0
                    ParseState = AUX_P_STATES.LOOK_START
                End If
                Return
            End If

            ' ================== Store Bytes in Byte array ====================
            ' store something, just no matter what
            If (j >= 500) Then
                j = 0
                k(0) = 0
                Return
            End If

            ' Every byte after SOH is stored before the state is examined, so the byte that moves
            ' the machine into FOUND_EOT is already in k.
            k(j) = B
            j += 1

            ' ============================
            ' State Machine 
            ' ============================
            Select Case ParseState
                ' Reached only after a packet closed on a trailing byte that was not SOH.
                ' StartFound is still set, so this byte was stored at k(0) and is now dropped
                ' while the search for SOH restarts.
                Case AUX_P_STATES.LOOK_START
                    j = 0
                    k(0) = 0
                    StartFound = False
                    'go to bottom

                Case AUX_P_STATES.LOOK_FUNC
                    ' j is at least 2 here, because SOH set it to 1 and the store step added one.
                    ' Example: 01 31 41 45 puts 31 at k(1), 41 at k(2) and 45 at k(3), moving one
                    ' state per byte.
                    If j >= 2 Then
                        ParseState = AUX_P_STATES.LOOK_COMAND
                        'go to bottom
                    End If

                Case AUX_P_STATES.LOOK_COMAND
                    If j >= 2 Then ParseState = AUX_P_STATES.LOOK_PROTOFLAG
                    ' go to bottom
                Case AUX_P_STATES.LOOK_PROTOFLAG
                    If j >= 2 Then ParseState = AUX_P_STATES.LOOK_RSSI
                    ' go to bottom
                Case AUX_P_STATES.LOOK_RSSI
                    If j >= 2 Then ParseState = AUX_P_STATES.LOOK_SIGQUAL
                    ' go to bottom
                Case AUX_P_STATES.LOOK_SIGQUAL
                    If j >= 2 Then ParseState = AUX_P_STATES.LOOK_DD1
                    'go to bottom
                Case AUX_P_STATES.LOOK_DD1
                    ' The terminator test starts at k(6). A byte of value 0 to 4 ends the packet,
                    ' while any larger value is treated as data and keeps the alternation going.
                    If B <= 4 Then   ' EOT
                        ParseState = AUX_P_STATES.FOUND_EOT
                    Else
                        ParseState = AUX_P_STATES.LOOK_DD2
                    End If

                Case AUX_P_STATES.LOOK_DD2
                    If B <= 4 Then   ' EOT
                        ParseState = AUX_P_STATES.FOUND_EOT
                    Else
                        ParseState = AUX_P_STATES.LOOK_DD1
                    End If

                ' Entered only when the byte after the terminator arrives. That byte is already in
                ' k and counted in j, so it is listed too, unless it is the SOH of the next packet.
                Case AUX_P_STATES.FOUND_EOT
                    Count += 1
                    ' The box is cleared before listing packets 10, 20, 30 and so on, so automatic
                    ' clearing keeps at most ten packets on screen.
                    If Count Mod 10 = 0 Then
                        RTB_Parser.Clear()

                    End If
                    ' When the trailing byte is 1, it is the next packet's SOH, so j - 1 leaves it
                    ' out. Example: SOH plus seven bytes ending in 04, then 01, gives j = 9 and
                    ' lists 8 bytes.
                    Call DisplayAUXpacket(k, If(B = 1, j - 1, j))
                    ParseState = AUX_P_STATES.LOOK_START
                    j = 0
                    k(0) = 0
                    MessageCount.Text = Count.ToString()
                    ' A start byte right after the terminator opens the next packet.
                    If B = 1 Then
                        StartFound = False
                        ' StartFound is now False, so this call takes the start branch: it sets
                        ' k(0) = 1, j = 1 and LOOK_FUNC, beginning the next packet without losing
                        ' its SOH.
                        ParseAUXrf(B)
                    End If
            End Select

            If ParseState = AUX_P_STATES.FOUND_EOT Then

            End If

        Catch ex As Exception

        End Try
    End Sub

    ' =======================================================================
    '   Display  AUXRF packet from full byte array
    ' =======================================================================
    Public Sub DisplayAUXpacket(ByRef ba() As Byte, ByVal num As Integer)
        Dim Dev As Integer = 0
        Dim BCount As Integer = 0
        Dim ProtocolFlag As Byte
        Dim SerNumH As Long
        Dim SerNumM As Long
        Dim SerNumL As Long
        Try

            If ba Is Nothing Then Return
            Dim len As Integer = ba.Count()
            Dim msg As String = ("AUXRF:" + vbCrLf)
            RTB_Parser.AppendText(msg)

            Dim FuncByte As Byte = 0
            ' Lists exactly num bytes from the front of ba, writing one line per byte.
            For K As Integer = 0 To num - 1
                Dim B As Byte = ba(K)
                ' Each line begins with a two-digit position and a two-digit hex value. Example: K
                ' = 4 and B = 0xA is written as "05 0A ". Positions of 100 or more keep only their
                ' last two digits.
                msg = (Strings.Right("000" + (K + 1).ToString(), 2) + " " + Strings.Right("00" + Hex(B), 2) + " ")


                If K = 0 Then
                    msg = (msg + "SOH")
                End If

                If K = 1 Then ' function byte
                    msg = (msg + "Function: ")
                    FuncByte = B
                    ' Byte minus an Integer literal is computed as Integer, so a byte below 0x30
                    ' gives a negative value and falls to "???". The values 0x30, 0x31 and 0x32
                    ' select the three names.
                    Select Case B - &H30
                        Case 0
                            msg = (msg + "Command")
                            Exit Select
                        Case 1
                            msg = (msg + "OTA Data Bytes")
                            Exit Select
                        Case 2
                            msg = (msg + "Response/Async Message")
                            Exit Select
                        Case Else
                            msg = (msg + "???")
                            Exit Select
                    End Select
                End If

                ' Command Type  byte
                If K = 2 Then
                    msg = (msg + "Command/Type Byte ='" + Chr(B) + "'")
                End If

                ' Protocol Flag byte
                ' Get prococol
                If FuncByte = &H31 Then
                    If K = 3 Then
                        msg = (msg + "Protocol: ")
                        ProtocolFlag = B
                        ' A flag of 0x44 selects the DSC decoding and 0x45 selects EchoLink.
                        ' ProtocolFlag also steers the data-byte decoding below.
                        Select Case B - &H44
                            Case 1
                                msg = (msg + "EchoLink")
                                Exit Select
                            Case 0
                                msg = (msg + "DSC")
                                Exit Select
                            Case Else
                                msg = (msg + "???")
                                Exit Select
                        End Select
                    End If


                    If K = 4 Then  ' RSSI
                        ' Keeps the low seven bits and negates them. Example: B = 0xD2 gives 0x52
                        ' = 82, shown as RSSI=-82.
                        Dim val As Integer = -1 * (B And &H7F)
                        msg = msg + "RSSI=" + val.ToString()

                    End If

                    If K = 5 Then  ' module type
                        msg = msg + " Module type: " + Convert.ToChar(B)
                    End If

                    If K = 6 Then  ' sig qual
                        msg = msg + "Sig Quality=" + Convert.ToChar(B)
                    End If

                    If (K >= 7) Then    ' data bytes ======================================
                        ' From position 7 on, odd positions are separators or terminators and even
                        ' positions are data bytes. BCount numbers the data bytes, so position 8
                        ' is BCount 1.
                        If K Mod 2 = 0 Then   ' seven bytes, alternate with EOT
                            BCount += 1
                            msg = (msg + " Data=" + Strings.Right("00" + Hex(B), 2) + "h   " + B.ToString() + "d")
                            Select Case ProtocolFlag - &H44
                                Case 1
                                    Select Case BCount
                                        Case 1
                                            msg = (msg + "  { data len = " + B.ToString() + " }")
                                            Exit Select
                                        Case 2
                                            ' For EchoLink, the top five bits give the device and
                                            ' the low three bits begin the serial number. Example:
                                            ' 0x31 gives device 6 and SerNumH = 1.
                                            Dev = (B And &HFF) \ 8
                                            msg = (msg + "  { device = " + Dev.ToString() + " }")
                                            SerNumH = B And 7
                                            Exit Select
                                        Case 3
                                            SerNumM = B
                                            Exit Select
                                        Case 4
                                            SerNumL = B
                                            ' Builds a 19-bit serial from three bytes. Example:
                                            ' SerNumH = 1, SerNumM = 2 and SerNumL = 3 give 65536
                                            ' + 512 + 3 = 66051, which is 10203h.
                                            Dim SN As Long = SerNumH * 256 * 256 + SerNumM * 256 + SerNumL
                                            msg = (msg + "  { Serial Number = " + SN.ToString() + "d " + Hex(SN) + "h }")
                                            Exit Select
                                        Case 5
                                            Select Case Dev
                                                Case 6
                                                    ' Only device 6 is decoded. The low nibble holds the
                                                    ' button bits, and bit 4 (value 16) set means low
                                                    ' battery.
                                                    msg = (msg + "  { Button bits: " + (B And &HF).ToString())
                                                    If (B And 16) > 0 Then
                                                        msg = (msg + "  ,Low Battery")
                                                    Else

                                                        msg = (msg + "  ,Battery OK")
                                                    End If
                                                    msg = (msg + " }")
                                                Case Else
                                                    msg = (msg + " {}")
                                                    Exit Select
                                            End Select
                                            Exit Select
                                        Case 6
                                            msg = (msg + "  { CRC = " + Strings.Right("00" + Hex(B), 2) + "h }")
                                            Exit Select
                                    End Select
                                    Exit Select
                                Case 0
                                    Select Case BCount
                                        Case 1
                                            msg = (msg + "  { data 1:6 = " + Hex(B).ToString() + "h }")
                                            Exit Select
                                        Case 2
                                            ' For DSC, the high nibble gives the device and the
                                            ' low nibble is the top of a four-byte serial number.
                                            Dev = B \ 16
                                            msg = (msg + "  { device = " + Dev.ToString() + " }")
                                            SerNumH = B And &HF
                                            Exit Select
                                        Case 3
                                            SerNumM = B
                                            Exit Select
                                        Case 4
                                            SerNumL = B
                                            Exit Select
                                        Case 5
                                            ' Joins four bytes using Long arithmetic so the top
                                            ' byte cannot overflow. Example: SerNumH = 1, SerNumM
                                            ' = 0, SerNumL = 0 and B = 2 give 16777218.
                                            Dim SN As Long = SerNumH * 256 * 256 * 256 + (SerNumM * 256 * 256) + SerNumL * 256 + (B)
                                            msg = (msg + "  { Serial Number = " + SN.ToString() + "d " + Hex(SN) + "h }")
                                            Exit Select
                                        Case 6
                                            msg = (msg + "  { CRC = " + Strings.Right("00" + Hex(B), 2) + "h }")
                                            Exit Select
                                    End Select
                                    Exit Select
                            End Select
                        Else
                            ' A separator byte above 5 is shown as a character. A byte of 5 or
                            ' less is treated as the end of the message.
                            If (B > 5) Then
                                ' buttond/resets and data
                                msg = (msg + "  " + Chr(B) + " bits")
                            Else
                                msg = (msg + " End of Message . . . . . . . . . . .")
                            End If
                        End If

                    End If
                End If
                msg = (msg + vbCrLf)
                RTB_Parser.AppendText(msg)
            Next

            RTB_Parser.Refresh()
            ' The title shows the bytes counted by AddText, refreshed once per listed packet.
            Me.Text = ("AUX RF    bytes:" + Me.CharCount.ToString())
        Catch ex As Exception

        End Try
    End Sub


    ' =================================
    ' Clear Displayed output
    '  ====================================
    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        ' Clears only the display; the parser state and packet count are unchanged.
        Me.RTB_Parser.Clear()
    End Sub

    ' =========================================================
    ' Pause button 
    ' =========================================================
    Private Sub PauseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PauseButton.Click
        ' Flips the pause flag and relabels the button so the caption names the action the next
        ' click performs.
        If Not paused Then
            PauseButton.Text = "UN-PAUSE"
            paused = True
        Else
            PauseButton.Text = "Pause"
            paused = False
        End If
    End Sub

    ' =========================================
    ' Keyboard inputs
    ' =======================================
    Private Sub RTB_Parser_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RTB_Parser.KeyPress
        Try
            Dim KC As Char = e.KeyChar

            ' Matches p or P, since the character is upper-cased first; Chr(Keys.P) is "P".
            ' Setting Handled stops the key from being typed into the box.
            If (KC.ToString.ToUpper() = Chr(Keys.P)) Then
                If Not Me.paused Then
                    ' Pause data
                    PauseButton.Text = "UN-PAUSE"
                    paused = True
                Else
                    ' Resume data
                    PauseButton.Text = "Pause"
                    paused = False
                End If
                e.Handled = True
            End If
            ' C clears the listing the same way the Clear button does.
            If (KC.ToString.ToUpper() = Chr(Keys.C)) Then
                RTB_Parser.Clear()
                e.Handled = True

            End If
        Catch ex As Exception

        End Try
    End Sub

    ' ====================================
    ' Parser Window is being closed,
    ' just hide it.
    ' ==================================
    Private Sub DisplayParser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Cancelling the close keeps the form and its parser state alive, so it can be shown
            ' again.
            e.Cancel = True
            Me.Hide()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DisplayParser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub

    ''' <summary>
    ''' Handles the form's KeyDown event. F12 toggles pause exactly as the button does.
    ''' </summary>
    Private Sub DisplayParser_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' F12 is no character, so it is seen as a key, which the form previews.
            If e.KeyCode = Keys.F12 Then
                If Not paused Then
                    PauseButton.Text = "UN-PAUSE"
                    paused = True
                Else
                    PauseButton.Text = "Pause"
                    paused = False
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DisplayParser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Selects the AUXRF parser and ticks its option. The button caption is then matched to
            ' paused, which may already be set before the form loads.
            ParserProtocol = Protocols.AUXRF
            Parse_AUXRF.Checked = True
            If paused Then
                PauseButton.Text = "UN-PAUSE"
            Else
                PauseButton.Text = "Pause"
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RTB_Parser_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTB_Parser.TextChanged

    End Sub
End Class
