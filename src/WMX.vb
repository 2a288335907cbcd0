Option Explicit On

''' <summary>
''' Windows Forms window for framed messages. Incoming characters go through the InputWMXchars state
''' machine, and each complete frame is raised as WMXReceived, then shown in RxMessageView and
''' tallied in tbl_ID. Outgoing frames are built by Build_WMX, either from the Send button or, one
''' destination ID after another, from AutoSendTimer.
''' </summary>
Public Class WMX
    ''' <summary>
    ''' Holds one row per source ID, padded with zeros to 4 characters. Its ID, RSSI, IDcount and
    ''' Data columns are created in New. got_data adds and updates rows, ClearButton zeroes the
    ''' counts, and the IDlist window shows the table.
    ''' </summary>
    Public tbl_ID As DataTable
    ''' <summary>
    ''' Separator bytes between the header fields of a frame. InputWMXchars changes state when it
    ''' sees one, and Build_WMX writes S1, S2 and S3 between destination, source, sequence and
    ''' group.
    ''' </summary>
    Public Const WMX_S1 As Integer = &H21
    Public Const WMX_S2 As Integer = &H22
    Public Const WMX_S3 As Integer = &H23
    Public Const WMX_S4 As Integer = &H24

    ''' <summary>
    ''' Framing bytes. SOH opens a frame and SOT starts the data. DLE followed by ETX ends the data,
    ''' and EOT closes the frame.
    ''' </summary>
    Public Const WMX_SOH As Integer = 1
    Public Const WMX_SOT As Integer = 2
    Public Const WMX_ETX As Integer = 3
    Public Const WMX_EOT As Integer = 4
    ''' <summary>
    ''' Inside the data, a DLE followed by anything other than ETX is kept as data together with
    ''' that byte.
    ''' </summary>
    Public Const WMX_DLE As Integer = &H10 '16

    ''' <summary>
    ''' Build_WMX's array has MAX_WMX_LEN + 1 slots, and the send loops stop scanning at this count
    ''' if no EOT is found.
    ''' </summary>
    Public Const MAX_WMX_LEN = 1000
    ''' <summary>
    ''' CharsIn and RXdataBytes are declared with upper bound MAX_INPUT, so index MAX_INPUT is the
    ''' last valid slot.
    ''' </summary>
    Private Const MAX_INPUT As Integer = 2000
    Private Const MAX_ID_LEN As Integer = 4
    ''' <summary>
    ''' Upper bound of PacketCount, which is indexed by the numeric value of a source ID. Values
    ''' above it are not counted.
    ''' </summary>
    Private MAX_ID_DECVAL As Integer = 65500
    Private Const MAX_GROUP_LEN As Integer = 3
    Private Const MAX_SEQ_LEN As Integer = 3
    Private Const MAX_CKS_LEN As Integer = 4
    Private Const MAX_RSSI_LEN As Integer = 4
    ''' <summary>
    ''' Milliseconds a frame may stay unfinished. Timer1 compares it with RxMessageTimer.
    ''' </summary>
    Private Const RXTIMEOUT As Integer = 500

    ''' <summary>
    ''' Frame types are created in WMX_Load: value is the control byte and Text is the name shown in
    ''' FrameFormat. They stay Nothing until the form loads, which is why got_data checks
    ''' WMX_MFT_RESPONSE for Nothing.
    ''' </summary>
    Dim WMX_MFT_DataTXNA As FrameFormatStruct
    Dim WMX_MFT_DataTXACK As FrameFormatStruct
    Dim WMX_MFT_DataRXD As FrameFormatStruct
    Dim WMX_MFT_CMD_NA As FrameFormatStruct
    Dim WMX_MFT_RAWTX As FrameFormatStruct
    Dim WMX_MFT_RESPONSE As FrameFormatStruct
    Dim WMX_MFT_CMD_ACK As FrameFormatStruct
    ''' <summary>
    ''' Set by StartAuto_Click. While it is True, each AutoSendTimer tick sends to CurrentAutoID and
    ''' then advances it.
    ''' </summary>
    Dim AutoSendWMX As Boolean = False
    Dim CurrentAutoID As String = "0001"
    Dim PacketCount(MAX_ID_DECVAL) As Integer
    Dim MyIDlist As IDlist
    ''' <summary>
    ''' One message, either decoded from the line or about to be built. ByteCount is kept as a
    ''' string and converted with CInt by Build_WMX. DataBytes holds Char elements in both
    ''' directions.
    ''' </summary>
    Public Structure WMSpacket
        Public Source As String
        Public Destination As String
        Public Group As Byte
        Public DataBytes As System.Array 'Byte
        Public ByteCount As String
        Public ControlByte As Byte
        Public Sequence As Int32
        Public RSSI As Int32
    End Structure
    ''' <summary>
    ''' Signature of WMXReceived: the decoded packet, plus the payload as a string with one
    ''' character per received byte.
    ''' </summary>
    Public Delegate Sub WMXrx(ByRef SA As WMSpacket, ByRef TheData As String)
    ''' <summary>
    ''' States are numbered from 0 in declaration order. Timer1 treats any value above 0 as a frame
    ''' in progress. The last three states have no Case of their own and land in Case Else, which
    ''' resets the receiver.
    ''' </summary>
    Public Enum WMXrxing As Integer
        NO_CHARS_YET = 0
        GOT_SOH
        GOT_CONTROL
        GOT_SEPARATOR_1
        GOT_SEPARATOR_2
        GOT_SEPARATOR_3
        GOT_SEPARATOR_4
        GOT_START_OF_DATA
        GOT_BINARY_FLAG
        GOT_END_OF_DATA
        GOT_A_DLE
        GOT_END_OF_TRANSMISSION
        FORMAT_ERROR
        GOOD_MESSAGE_RECEIVED
    End Enum



    ''' <summary>
    ''' Cap on the number of rows got_data keeps in RxMessageView.
    ''' </summary>
    Private Const MAX_MESSAGE_ROWS As Integer = 500

    ''' <summary>
    ''' Raw bytes of the frame in progress. CharCount is its length and is reset when a frame
    ''' completes, fails, or is preceded by non-SOH noise.
    ''' </summary>
    Dim CharsIn(MAX_INPUT) As Byte
    Dim CharCount As Integer = 0
    Dim WMX_RXstate As Integer = 0
  
    ''' <summary>
    ''' Each buffer has one slot more than its field's maximum. The length check runs after each
    ''' store, so the first character that overfills a field lands in the spare slot and then
    ''' triggers ErrorWithRX.
    ''' </summary>
    Dim SourceID(4) As Byte
    Dim DestinationID(4) As Byte
    Dim GroupNum(3) As Byte
    Dim SequenceNum(3) As Byte
    ''' <summary>
    ''' Write position shared by whichever field is being collected. Every separator resets it to 0.
    ''' </summary>
    Dim TheIndex As Integer = 0
    ''' <summary>
    ''' Received payload. RxDataLength is its length, and a zero is kept just past the last byte.
    ''' </summary>
    Dim RXdataBytes(MAX_INPUT) As Byte
    Dim TheChecksum(4) As Byte
    Dim TheRSSI(4) As Byte
    Dim RxControlByte As Byte
    Dim WMXmessagesReceived As Int64 = 0
    ''' <summary>
    ''' Time spent on the current frame. Timer1 adds its interval on each tick and clears it while
    ''' the receiver is idle.
    ''' </summary>
    Dim RxMessageTimer As Int32 = 0
    Dim RxDataLength As Int32 = 0
    Dim RxMessageCount As Int64 = 0
    Dim WMX_msg_errorcount As Int64 = 0

    ''' <summary>
    ''' A character above code 255 makes Convert.ToByte throw, which ends processing of the rest of
    ''' S.
    ''' </summary>
    Public Sub WMXdataStream(ByVal S As String)
        Dim NewChar As Char
        For Each NewChar In S.ToArray
            InputWMXchars(Convert.ToByte(NewChar))
        Next
    End Sub


    ''' <summary>
    ''' Advances the receiver by one byte. Example: SOH, a control byte, "12", S1, "34", S3, SOT,
    ''' "hi", DLE, ETX, EOT gives destination "12", source "34" and data "hi", then raises
    ''' WMXReceived. Any field that grows too long drops the frame through ErrorWithRX.
    ''' </summary>
    Public Sub InputWMXchars(ByVal C As Byte)

        CharsIn(CharCount) = C
        CharCount += 1
        ' The store above is still in range at CharCount = MAX_INPUT. Once the count passes that,
        ' FORMAT_ERROR sends this same call into Case Else, which resets the count to 0.
        If CharCount > MAX_INPUT Then
            WMX_RXstate = WMXrxing.FORMAT_ERROR
        End If
        ' The counters on screen are refreshed only while the form is visible.
        If Me.Visible Then
            BytesInText.Text = Str(CharCount)
            WMXcounttext.Text = Str(WMXmessagesReceived)
        End If

        Select Case WMX_RXstate
            Case WMXrxing.NO_CHARS_YET
                '##################################################################
                If C <> WMX_SOH Then
                    CharCount = 0
                    RxMessageTimer = 0
                    'WMX_RXstate stays as WMXrxing.NO_CHARS_YET = 0
                Else
                    WMX_RXstate = WMXrxing.GOT_SOH
                    ' The ID buffers are zeroed here so that a shorter ID leaves trailing zeros,
                    ' which GoodWMXrx trims off.
                    ClearWMXrx()
                End If

            ' The byte after SOH is always taken as the control byte, whatever its value.
            Case WMXrxing.GOT_SOH
                '#################################################################################################
                WMX_RXstate = WMXrxing.GOT_CONTROL
                RxControlByte = C
                TheIndex = 0
                RxDataLength = 0
                ' RSSI is cleared here because ClearWMXrx leaves it alone. A frame without an S4
                ' field therefore reports RSSI 0.
                For I As Integer = 0 To 4
                    TheRSSI(I) = 0
                Next

            ' Destination characters are collected until S1. A fifth character trips the length
            ' check.
            Case WMXrxing.GOT_CONTROL
                '# Get Destination Address ######################################################
                If C = WMX_S1 Then  ' Look for end of Destination ID
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_1
                    TheIndex = 0
                Else
                    DestinationID(TheIndex) = C
                    TheIndex += 1
                End If
                If TheIndex > MAX_ID_LEN Then
                    ErrorWithRX()
                End If

            ' After the source, S2, S3 or S4 may follow, so the group and sequence fields are
            ' optional. An SOT byte here is stored as part of the source, not taken as the start
            ' of data.
            Case WMXrxing.GOT_SEPARATOR_1
                '# Get Source Address ##########################################################################
                If C = WMX_S2 Then  ' Look for end of Source ID
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_2
                    TheIndex = 0
                Else
                    If C = WMX_S4 Then
                        WMX_RXstate = WMXrxing.GOT_SEPARATOR_4
                        TheIndex = 0
                    Else
                        If C = WMX_S3 Then
                            WMX_RXstate = WMXrxing.GOT_SEPARATOR_3
                            TheIndex = 0
                        Else
                            SourceID(TheIndex) = C
                            TheIndex += 1
                        End If
                    End If
                End If
                If TheIndex > MAX_ID_LEN Then
                    ErrorWithRX()
                End If

            ' In the SOT case the Else branch first stores the byte in GroupNum. The test below
            ' then switches to data and sets TheIndex to 0, so the length check sees 0.
            Case WMXrxing.GOT_SEPARATOR_2
                '# Get the Group ############################################################################
                If C = WMX_S3 Then  ' Look for end of Group
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_3
                    TheIndex = 0
                Else
                    If C = WMX_S4 Then
                        WMX_RXstate = WMXrxing.GOT_SEPARATOR_4
                        TheIndex = 0
                    Else
                        GroupNum(TheIndex) = C
                        TheIndex += 1
                    End If
                End If
                If C = WMX_SOT Then
                    WMX_RXstate = WMXrxing.GOT_START_OF_DATA
                    TheIndex = 0
                End If

                If TheIndex > MAX_GROUP_LEN Then
                    ErrorWithRX()
                End If

            Case WMXrxing.GOT_SEPARATOR_3
                ' Get Sequence #########################################################################
                If C = WMX_SOT Then
                    WMX_RXstate = WMXrxing.GOT_START_OF_DATA
                    TheIndex = 0
                Else
                    If C = WMX_S4 Then
                        WMX_RXstate = WMXrxing.GOT_SEPARATOR_4
                        TheIndex = 0
                    Else
                        SequenceNum(TheIndex) = C
                        TheIndex += 1
                    End If
                End If
                If TheIndex > MAX_SEQ_LEN Then
                    ErrorWithRX()
                End If

            ' RSSI characters are collected until SOT, up to MAX_RSSI_LEN of them. GoodWMXrx reads
            ' their leading digits.
            Case WMXrxing.GOT_SEPARATOR_4
                ' Get RSSI value ###########################################################################
                If C = WMX_SOT Then
                    WMX_RXstate = WMXrxing.GOT_START_OF_DATA
                    TheIndex = 0
                Else
                    TheRSSI(TheIndex) = C
                    TheIndex += 1
                End If
                If TheIndex > MAX_RSSI_LEN Then
                    ErrorWithRX()
                End If


            ' DLE and &HFF are held back because they depend on the next byte. Every other byte is
            ' stored and followed by a terminating zero.
            Case WMXrxing.GOT_START_OF_DATA
                ' receiveing start of data .#######################################################
                If C = WMX_DLE Then
                    WMX_RXstate = WMXrxing.GOT_A_DLE
                Else
                    If C = &HFF Then
                        WMX_RXstate = WMXrxing.GOT_BINARY_FLAG
                    Else
                        RXdataBytes(TheIndex) = C
                        TheIndex += 1
                        RXdataBytes(TheIndex) = 0 'add null
                        RxDataLength = TheIndex
                    End If
                End If
                If TheIndex > MAX_INPUT Then
                    ErrorWithRX()
                End If

            ' Undoes BinaryEncodeWMX's escape. Example: ETX (3) is sent as &HFF, &HFC, and &HFF -
            ' &HFC gives 3 back.
            Case WMXrxing.GOT_BINARY_FLAG
                '###############################################################################
                RXdataBytes(TheIndex) = CByte(&HFF - C)
                TheIndex += 1
                RXdataBytes(TheIndex) = 0 ' add null
                RxDataLength = TheIndex
                WMX_RXstate = WMXrxing.GOT_START_OF_DATA

            ' Only ETX after DLE ends the data. Any other byte, including &HFF or a second DLE, is
            ' stored literally together with the DLE.
            Case WMXrxing.GOT_A_DLE
                ' Recevieing DLEs in data
                If C = WMX_ETX Then
                    WMX_RXstate = WMXrxing.GOT_END_OF_DATA
                    ' TheIndex is reset so the checksum characters start at slot 0.
                    TheIndex = 0
                Else
                    RXdataBytes(TheIndex) = WMX_DLE
                    TheIndex += 1
                    RXdataBytes(TheIndex) = C
                    TheIndex += 1
                    RxDataLength = TheIndex
                    WMX_RXstate = WMXrxing.GOT_START_OF_DATA
                End If
                If TheIndex > MAX_INPUT Then
                    ErrorWithRX()
                End If
            ' Characters after DLE ETX are collected in TheChecksum until EOT arrives, at most 4
            ' of them.
            Case WMXrxing.GOT_END_OF_DATA
                ' receying end of data, looking for EOTS.
                '##################################################################################
                If C = WMX_EOT Then
                    WMX_RXstate = WMXrxing.NO_CHARS_YET
                    ' GoodWMXrx must run before ClearWMXrx wipes the buffers. Because RaiseEvent
                    ' is synchronous, got_data has already finished when the clear runs.
                    GoodWMXrx()
                    ClearWMXrx()
                    CharCount = 0
                    WMXmessagesReceived += 1
                Else
                    TheChecksum(TheIndex) = C
                    TheIndex += 1
                End If
                If TheIndex > 4 Then
                    ErrorWithRX()
                End If

            ' FORMAT_ERROR and the unhandled states reset the receiver here. The current byte is
            ' dropped even if it is an SOH.
            Case Else
                '############################################################
                WMX_RXstate = 0
                ClearWMXrx()
                CharCount = 0
        End Select
    End Sub

    Public Event WMXReceived As WMXrx

    ''' <summary>
    ''' Copies the receive buffers into a WMSpacket and raises WMXReceived. Only 4 ID slots are
    ''' read. For example, destination "12" is read as '1', '2', 0, 0, and the trim below returns
    ''' "12".
    ''' </summary>
    Public Sub GoodWMXrx()
        ' First pack the message in the Message Structure
        Dim WMXmessage As WMSpacket
        Dim J As Int16 = 0
        Dim S As String = ""
        WMXmessage.Source = ""
        J = 0
        For J = 0 To 3
            WMXmessage.Source = WMXmessage.Source + Convert.ToChar(SourceID(J))
        Next
        WMXmessage.Destination = ""
        For J = 0 To 3
            WMXmessage.Destination = WMXmessage.Destination + Convert.ToChar(DestinationID(J))
        Next
        ' The slots a shorter ID leaves unused hold nulls, which are not part of the ID.
        WMXmessage.Source = WMXmessage.Source.TrimEnd(ChrW(0))
        WMXmessage.Destination = WMXmessage.Destination.TrimEnd(ChrW(0))

        'get RSSI value
        WMXmessage.RSSI = 0
        S = ""
        Dim C As Byte = 0
        J = 0
        ' RSSI is taken from the leading ASCII digits (48 to 57) and negated, so "87" becomes -87.
        ' With no digits, Val("") gives 0.
        For J = 0 To 4
            C = TheRSSI(J)
            If C >= 48 And C <= 57 Then
                S = S + Convert.ToChar(C)
            Else
                Exit For
            End If
        Next
        WMXmessage.RSSI = CInt(Val(S) * -1)
        WMXmessage.ControlByte = RxControlByte
        ' second get the data bytes and get them into a string
        S = ""
        J = 0
        ' Each byte becomes the character with the same code, so DataBytes.Length equals
        ' RxDataLength.
        For J = 0 To CShort(RxDataLength) - 1
            S = S + Convert.ToChar(RXdataBytes(J))
        Next
        WMXmessage.DataBytes = S.ToCharArray
        ' Group and Sequence are not copied from the received fields and keep their default of 0.
        RaiseEvent WMXReceived(WMXmessage, S)

    End Sub
    ''' <summary>
    ''' Handles every decoded frame. It applies the optional ID-range filter, puts a row at the top
    ''' of the grid, updates the per-ID count and type colour, trims the grid, and records the frame
    ''' in tbl_ID.
    ''' </summary>
    Public Sub got_data(ByRef WXmsg As WMX.WMSpacket, ByRef Mssg As String) Handles Me.WMXReceived
        ' This is the event that is triggered when a complete message has arrived.
        If CB_Filter.Checked = True Then
            ' IDs are hex, as auto send counts them.
            Dim FirstVal As Integer = Subs.HexAsciiToInt(Trim(FirstID.Text))
            ' Frames whose source lies outside the inclusive FirstID to LastID range are dropped
            ' before any display or counting.
            Dim LastVal As Integer = Subs.HexAsciiToInt(Trim(LastID.Text))
            Dim SourceVal As Integer = Subs.HexAsciiToInt(Trim(WXmsg.Source))
            If SourceVal < FirstVal Or SourceVal > LastVal Then
                Exit Sub
            End If
        End If

        ' The grid columns are built on first use if WMX_Load has not built them yet.
        If RxMessageView.Columns.Count = 0 Then InitRXView()
        RxMessageView.Rows.Insert(0)
        RxMessageCount += 1
        RxMessageView.Rows(0).Cells("Source").Value = WXmsg.Source.ToString
        RxMessageView.Rows(0).Cells("Destination").Value = WXmsg.Destination.ToString
        RxMessageView.Rows(0).Cells("data").Value = Mssg
        RxMessageView.Rows(0).Cells("Count").Value = WXmsg.DataBytes.Length
        ' The count is keyed by the source ID's value. If that value is outside PacketCount's
        ' bounds, nothing is counted and the IDcount cell stays empty.
        Dim I As Integer = Subs.HexAsciiToInt(WXmsg.Source)
        If I >= 0 AndAlso I <= PacketCount.GetUpperBound(0) Then
            PacketCount(I) += 1
            RxMessageView.Rows(0).Cells("IDcount").Value = PacketCount(I)
        End If
        ' Response frames are shaded light blue. Before WMX_Load has run, every Control cell is
        ' white.
        If WMX_MFT_RESPONSE IsNot Nothing Then
            If WXmsg.ControlByte = WMX_MFT_RESPONSE.value Then
                RxMessageView.Rows(0).Cells("Control").Style.BackColor = Color.LightBlue
            Else
                RxMessageView.Rows(0).Cells("Control").Style.BackColor = Color.White
            End If
        Else
            RxMessageView.Rows(0).Cells("Control").Style.BackColor = Color.White
        End If
        RxMessageView.Rows(0).Cells("Control").Value = WXmsg.ControlByte.ToString
        RxMessageView.Rows(0).Cells("MessageNum").Value = RxMessageCount.ToString
        RxMessageView.Rows(0).Cells("RSSI").Value = WXmsg.RSSI.ToString
        Dim NowTime As DateTime = DateTime.Now
        Dim TimeStamp As String = NowTime.ToString
        RxMessageView.Rows(0).Cells("Time").Value = TimeStamp

        ' New rows go in at index 0, so removing a row near the bottom drops the oldest messages
        ' and keeps the grid at about MAX_MESSAGE_ROWS rows.
        If RxMessageView.Rows.Count >= MAX_MESSAGE_ROWS Then
            RxMessageView.Rows.RemoveAt(RxMessageView.Rows.Count - 2)
        End If

        ' Record this Message in the table.
        Dim WorkRow As DataRow = Nothing
        ' Source is padded with zeros and the last 4 characters kept: "12" becomes "000012", then
        ' "0012". This keeps one row per ID however the ID was written.
        Dim TestID As String = Strings.Right("0000" & WXmsg.Source.ToString.Trim, 4)
        If tbl_ID IsNot Nothing Then
            ' Rows are added only when no match is found, so each ID appears once. IDcount
            ' accumulates, while RSSI and Data always hold the latest frame's values.
            For Each rw As DataRow In tbl_ID.Rows
                If rw.Item("ID") = TestID Then WorkRow = rw
            Next
            If WorkRow Is Nothing Then
                WorkRow = tbl_ID.NewRow
                WorkRow.Item("ID") = TestID
                WorkRow.Item("RSSI") = 0
                WorkRow.Item("IDcount") = 0
                WorkRow.Item("Data") = ""
                tbl_ID.Rows.Add(WorkRow)
            End If
            With WorkRow
                .Item("IDcount") += 1
                .Item("RSSI") = Int(WXmsg.RSSI)
                .Item("Data") = Mssg
            End With
        End If
    End Sub
    ''' <summary>
    ''' Abandons the frame in progress and returns to waiting for SOH. The byte that caused the
    ''' error is dropped, and the error count is shown by Timer1 in ErrCount.
    ''' </summary>
    Private Sub ErrorWithRX()

        ClearWMXrx()
        CharCount = 0
        WMX_RXstate = WMXrxing.NO_CHARS_YET
        WMX_msg_errorcount += 1

    End Sub

    ''' <summary>
    ''' Zeroes the ID, checksum and group buffers and the write index. RSSI is cleared at GOT_SOH
    ''' instead, and data bytes are overwritten by the next frame.
    ''' </summary>
    Private Sub ClearWMXrx()
        Dim I As Integer
        For I = 0 To 4
            SourceID(I) = 0
            DestinationID(I) = 0
            TheChecksum(I) = 0
        Next

        GroupNum(0) = 0
        GroupNum(1) = 0
        GroupNum(2) = 0

        TheIndex = 0
    End Sub
    ''' <summary>
    ''' Builds the grid, the command list and the frame types. Each command's text before its comma
    ''' becomes the message text in the CommandList handlers. Only the three sending frame types are
    ''' offered in FrameFormat.
    ''' </summary>
    Private Sub WMX_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitRXView()
        CommandList.Items.Add("Text from Box Above")
        CommandList.Items.Add("ATVR     ,  Retreive firmware version")
        CommandList.Items.Add("ATSL     ,  Retreive serial number")
        CommandList.Items.Add("REPORT   ,  GPS Position reporting. 0=Off, 1=On")
        CommandList.Items.Add("GPSPING  ,  Ping a unit to report its position back")
        CommandList.Items.Add("TXQTY    ,  Command a unit to report n times")
        CommandList.Items.Add("REPORT 0 ,  Turn GPS Reporting OFF.")
        CommandList.Items.Add("REPORT 1 ,  Turn GPS Reporting ON.")
        CommandList.Items.Add("SETOUT   ,  Set digital output n  high.")
        CommandList.Items.Add("CLROUT   ,  Clear digital output n low.")
        CommandList.Items.Add("READOUT  ,  Read the digital output current state.")
        CommandList.Items.Add("READIN   ,  Read the digital input current state.")
        CommandList.Items.Add("QSIZE    ,  Read the WMX message queue size.")
        CommandList.SelectedIndex = 0


        ' The frame types must be created before their Text is added to FrameFormat. The send
        ' handlers match the selected item against the same Text.
        WMX_MFT_DataTXNA = New FrameFormatStruct(64, "Send Data")
        WMX_MFT_DataRXD = New FrameFormatStruct(66, "Receive Data")
        WMX_MFT_CMD_NA = New FrameFormatStruct(68, "Send Command")
        WMX_MFT_RESPONSE = New FrameFormatStruct(69, "Receive Response")
        WMX_MFT_RAWTX = New FrameFormatStruct(70, "Send Raw Data")
        WMX_MFT_DataTXACK = New FrameFormatStruct(81, "Send Data - Req ACK")
        WMX_MFT_CMD_ACK = New FrameFormatStruct(84, "Send Command - Req ACK")
        FrameFormat.Items.Clear()
        FrameFormat.Items.Add(WMX_MFT_DataTXNA.Text)
        FrameFormat.Items.Add(WMX_MFT_CMD_NA.Text)
        FrameFormat.Items.Add(WMX_MFT_RAWTX.Text)
        FrameFormat.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Column keys here are the names got_data writes to. PacketCount is zeroed together with the
    ''' columns.
    ''' </summary>
    Public Sub InitRXView()
        RxMessageView.Columns.Clear()
        RxMessageView.Columns.Add("MessageNum", "Mssg #")
        RxMessageView.Columns("MessageNum").Width = 50
        RxMessageView.Columns.Add("Source", "Source")
        RxMessageView.Columns("Source").Width = 50
        RxMessageView.Columns.Add("Destination", "Dest.")
        RxMessageView.Columns("Destination").Width = 50
        RxMessageView.Columns.Add("RSSI", "RSSI")
        RxMessageView.Columns("RSSI").Width = 40
        RxMessageView.Columns.Add("Control", "Type")
        RxMessageView.Columns("Control").Width = 40
        RxMessageView.Columns.Add("Data", "Data in Message")
        RxMessageView.Columns("Data").Width = 150
        RxMessageView.Columns.Add("Time", "Time / Date")
        RxMessageView.Columns("Time").Width = 130
        RxMessageView.Columns.Add("Count", "#Bytes")
        RxMessageView.Columns("Count").Width = 50
        RxMessageView.Columns.Add("IDcount", "# Frm ID")
        RxMessageView.Columns("IDcount").Width = 50
        For I As Integer = 0 To MAX_ID_DECVAL
            PacketCount(I) = 0
        Next
    End Sub

    ''' <summary>
    ''' Parses a whole frame held in a string using 1-based InStr positions into a local WMSpacket,
    ''' and returns True on every path. Each header field is read character by character while the
    ''' code is at least &amp;H30, so it stops at the lower-valued separator that follows it.
    ''' </summary>
    Public Function ProcessWMX(ByVal WMX As String) As Boolean
        Dim WMXstruc As WMSpacket
        Dim Cntr As Integer
        Dim SourceIndex As Integer = InStr(WMX, Chr(WMX_S1))
        Dim DestEndPos As Integer = InStr(WMX, Chr(WMX_S2))
        Dim SepPos As Integer = InStr(WMX, Chr(WMX_S4))
        Dim SeparatorPos As Integer
        Dim EndOfDataPos As Integer
        Dim EndOfMssgPos As Integer
        Dim IndexPtr As Integer
        Dim TestVal As Integer
        Dim TestChar As Byte

        ' get message destination
        SeparatorPos = InStr(WMX, Chr(WMX_SOT))
        EndOfDataPos = InStr(WMX, Chr(WMX_ETX))
        EndOfMssgPos = InStr(WMX, Chr(WMX_EOT))
        ' The frame is accepted only if SOT, ETX and EOT occur in that order and EOT lies before
        ' MAX_WMX_LEN. With EOT missing, EndOfMssgPos is 0 and the test fails.
        If SeparatorPos > 0 And EndOfDataPos > SeparatorPos And EndOfMssgPos < MAX_WMX_LEN And EndOfDataPos < EndOfMssgPos And SeparatorPos < EndOfDataPos Then
            IndexPtr = 2
            Dim TestChar2 As String = Mid(WMX, IndexPtr, 2)
            WMXstruc.Destination = ""
            Do While Asc(TestChar2) >= &H30 And Cntr < 5 And IndexPtr < SeparatorPos
                WMXstruc.Destination = WMXstruc.Destination & TestChar2
                IndexPtr += 1
                TestChar2 = Mid(WMX, IndexPtr, 1)
            Loop

            'Get the source
            WMXstruc.Source = ""
            If SourceIndex > 0 Then
                IndexPtr = SourceIndex + 1
                TestChar2 = Mid(WMX, IndexPtr, 1)
                Do While Asc(TestChar2) >= &H30 And Cntr < 5 And IndexPtr < SeparatorPos
                    WMXstruc.Source = WMXstruc.Source & TestChar2
                    IndexPtr += 1
                    TestChar2 = Mid(WMX, IndexPtr, 1)
                Loop
            End If
            '====================================================================================
            ' Get the WMX sequence
            WMXstruc.Sequence = 0
            Dim Temp As String = ""
            If DestEndPos > 0 Then
                IndexPtr = DestEndPos + 1
                TestChar2 = Mid(WMX, IndexPtr, 1)
                Do While Asc(TestChar2) >= &H30 And Cntr < 5 And IndexPtr < EndOfMssgPos
                    Temp = Temp & TestChar2
                    IndexPtr += 1
                    TestChar2 = Mid(WMX, IndexPtr, 1)
                Loop
                ' Val reads the leading digits, so "12" followed by other characters gives 12.
                WMXstruc.Sequence = CInt(Val(Temp))
            End If
            '====================================================================================
            'get the rssi
            WMXstruc.RSSI = 0
            Temp = ""
            If SepPos > 0 Then
                IndexPtr = SepPos + 1
                TestChar2 = Mid(WMX, IndexPtr, 1)
                Do While Asc(TestChar2) >= &H30 And Cntr < 5 And IndexPtr < EndOfMssgPos
                    Temp = Temp & TestChar2
                    IndexPtr += 1
                    TestChar2 = Mid(WMX, IndexPtr, 1)
                Loop
                WMXstruc.RSSI = CInt(Val(Temp))
            End If
            '=========================================================================================
            ' Get the message to the WMX structure
            IndexPtr = SeparatorPos + 1
            TestVal = 0
            ' Sized from ETX's position, which leaves room for more bytes than the payload holds.
            WMXstruc.DataBytes = New Byte(EndOfDataPos) {}
            Do While IndexPtr < EndOfDataPos - SeparatorPos
                TestChar = CByte(Asc(Mid(WMX, IndexPtr, 1)))
                ' Decodes an &HFF pair in the same way as GOT_BINARY_FLAG does.
                If TestChar = &HFF Then
                    IndexPtr += 1
                    TestChar = CByte(Asc(Mid(WMX, IndexPtr, 1)))
                    WMXstruc.DataBytes(TestVal) = &HFF - TestChar
                Else
                    WMXstruc.DataBytes(TestVal) = TestChar
                End If
                IndexPtr += 1
                TestVal += 1
            Loop
            ' An &HFF pair is counted as one decoded byte.
            WMXstruc.ByteCount = CStr(TestVal)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Lays out SOH, control, destination, S1, source, S2, sequence, S3, group, SOT, data, DLE,
    ''' ETX, EOT. Example: control 64, destination "12", no source, sequence 0, group 0 and data
    ''' "hi" give SOH, 64, '1', '2', S1, '0', S2, S3, '0', SOT, 'h', 'i', DLE, ETX, EOT. Unused
    ''' slots hold character 0.
    ''' </summary>
    Public Function Build_WMX(ByVal M As WMSpacket) As System.Array
        Dim Mssg(MAX_WMX_LEN) As Char
        Dim I As Integer
        Dim Cntr As Integer = 0
        Mssg(Cntr) = Chr(WMX_SOH)
        Cntr += 1
        Mssg(Cntr) = Chr(M.ControlByte)
        Cntr += 1
        ' M is passed ByVal, so these defaults change only the local copy.
        If M.Destination Is Nothing Then M.Destination = "0"
        For I = 1 To M.Destination.Length
            Mssg(Cntr) = CChar(Mid(M.Destination, I, 1))
            Cntr += 1
        Next
        Mssg(Cntr) = Chr(WMX_S1)
        Cntr += 1
        If M.Source Is Nothing Then M.Source = "0"
        For I = 1 To M.Source.Length
            Mssg(Cntr) = CChar(Mid(M.Source, I, 1))
            Cntr += 1
        Next
        Mssg(Cntr) = Chr(WMX_S2)
        Cntr += 1
        ' A sequence of 0 or less is left out, so S2 is followed directly by S3.
        If M.Sequence > 0 Then
            For I = 1 To M.Sequence.ToString.Length
                Mssg(Cntr) = CChar(Mid(M.Sequence.ToString, I, 1))
                Cntr += 1
            Next

        End If

        Mssg(Cntr) = Chr(WMX_S3)
        Cntr += 1
        For I = 1 To M.Group.ToString.Length
            Mssg(Cntr) = CChar(Mid(M.Group.ToString, I, 1))
            Cntr += 1
        Next
        Mssg(Cntr) = Chr(WMX_SOT)
        Cntr += 1
        ' put data in
        For I = 1 To CInt(M.ByteCount)
            Mssg(Cntr) = CChar(M.DataBytes(I - 1))
            Cntr += 1
        Next
        ' BinaryEncodeWMX replaces ETX bytes in the data with an &HFF pair, so the data holds no
        ' raw ETX that could pair with a DLE.
        Mssg(Cntr) = Chr(WMX_DLE)
        Cntr += 1
        Mssg(Cntr) = Chr(WMX_ETX)
        Cntr += 1
        ' Cntr is not advanced past EOT. Senders find the end of the frame by scanning for code 4,
        ' and data EOTs have already been escaped by BinaryEncodeWMX.
        Mssg(Cntr) = Chr(WMX_EOT)
        Return Mssg

    End Function

    ''' <summary>
    ''' Builds a frame from the selected format and MessageText and writes it to the port. Source is
    ''' left Nothing, so Build_WMX sends "0". Any exception is swallowed, and nothing is sent while
    ''' the port is disconnected.
    ''' </summary>
    Private Sub SendButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendButton.Click
        Dim Mssg As WMSpacket
        Dim SendWMX(1000) As Char
        Dim TinyArray(500) As Char

        Try
            If FrameFormat.SelectedItem Is Nothing Then Exit Sub
            Select Case FrameFormat.SelectedItem
                Case WMX_MFT_DataTXNA.Text
                    Mssg.ControlByte = CByte(WMX_MFT_DataTXNA.value)
                    Mssg.ByteCount = CStr(MessageText.Text.Length)
                    ' ByteCount is a String passed to a ByRef Integer parameter. VB copies the
                    ' value in and back out, so Mssg.ByteCount ends up holding the encoded length.
                    Mssg.DataBytes = BinaryEncodeWMX(MessageText.Text.ToArray, Mssg.ByteCount)

                Case WMX_MFT_CMD_NA.Text
                    Mssg.ControlByte = CByte(WMX_MFT_CMD_NA.value)
                    Mssg.ByteCount = CStr(MessageText.Text.Length)
                    Mssg.DataBytes = BinaryEncodeWMX(MessageText.Text.ToArray, Mssg.ByteCount)

                Case WMX_MFT_RAWTX.Text
                    Mssg.ControlByte = CByte(WMX_MFT_RAWTX.value)
                    ' Hex text becomes raw bytes before encoding. For example, "41 0D" gives 'A'
                    ' and 13, which are then encoded as 'A', &HFF, &HF2.
                    Mssg.ByteCount = CStr(HexTextToBinary(MessageText.Text, TinyArray))
                    Mssg.Group = 0
                    Mssg.DataBytes = BinaryEncodeWMX(TinyArray, Mssg.ByteCount)

                Case Else

            End Select

            If InStr(MessageText.Text, "QSIZE") > 0 Then   ' Fake the Modem Number transmission
                Mssg.Destination = "0"
            Else
                Mssg.Destination = DestinationBox.Text
            End If

            Mssg.Sequence = 0
            ' Build the entire WMX message and transmit it out.
            If Manager.MyCommPipe.Connected Then
                SendWMX = Build_WMX(Mssg)
                'Show everything that is being transmitted.
                Dim I As Integer = 0
                Dim NullDetected As Boolean = False
                Do While Not NullDetected And I < MAX_WMX_LEN
                    SerialViewer.UpdateTXviewer(SendWMX(I), Asc(SendWMX(I)))
                    If Asc(SendWMX(I)) = 4 Then NullDetected = True
                    I += 1
                Loop
                SerialViewer.Refresh()

                ' Only the frame, up to and including its EOT, goes out.
                Manager.MyCommPipe.Write(New String(SendWMX, 0, I))

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Splits HexText into groups of at most two hex digits, ending a group at any other character
    ''' or at the end of the text. Each group goes through Subs.HexAsciiToInt and is kept only if it
    ''' comes to 0 to 255. Example: "1 A0F" yields the groups "1", "A0" and "F".
    ''' </summary>
    Private Function HexTextToBinary(ByRef HexText As String, ByRef bdata() As Char) As Integer

        Dim S As String = ""
        Dim X As String = ""
        Dim Cntr As Integer = 0
        Dim IsAnumber As Boolean = False
        If HexText Is Nothing Then
            Return 0
        End If
        ' HexText is ByRef, so the caller's argument gets the trimmed, upper-cased text. When
        ' SendButton passes MessageText.Text, the box is rewritten.
        HexText = HexText.Trim.ToUpper
        Try
            For I As Integer = 0 To HexText.Length - 1
                S = CStr(HexText.Chars(I))
                If InStr("0123456789ABCDEF", S) > 0 Then
                    X += S
                    IsAnumber = True
                Else
                    IsAnumber = False
                End If
                ' A group ends at a non-hex character, at the last character, or once it reaches
                ' two digits.
                If X.Length > 0 And (Not IsAnumber Or I = HexText.Length - 1 Or X.Length = 2) Then
                    Dim TestVal As Integer = Subs.HexAsciiToInt(X)
                    If TestVal >= 0 And TestVal <= 255 Then
                        Dim temp As Char = Chr(TestVal)
                        bdata(Cntr) = temp  ' set the character
                        Cntr += 1
                    End If
                    X = ""
                End If
            Next
        Catch ex As Exception
        End Try
        Return Cntr
    End Function

    ''' <summary>
    ''' Replaces each &amp;HFF, ETX, EOT or CR in the data with &amp;HFF followed by &amp;HFF minus
    ''' the byte, and writes the new length back into ByteCount. Example: CR (&amp;HD) becomes
    ''' &amp;HFF, &amp;HF2. The receiver's GOT_BINARY_FLAG state reverses this.
    ''' </summary>
    Private Function BinaryEncodeWMX(ByRef bdata() As Char, ByRef ByteCount As Integer) As System.Array
        ' This funciton encodes the data to be sent by WMX. 
        Dim UnitMssg(1000) As Char

        Dim Cntr As Integer = 0
        For I As Integer = 0 To ByteCount - 1
            If bdata(I) = Chr(&HFF) Or bdata(I) = Chr(WMX_ETX) Or bdata(I) = Chr(WMX_EOT) Or bdata(I) = Chr(&HD) Then
                UnitMssg(Cntr) = Chr(&HFF)
                Cntr += 1
                UnitMssg(Cntr) = Chr(&HFF - Asc(bdata(I)))
            Else
                UnitMssg(Cntr) = bdata(I)
            End If
            Cntr += 1

        Next
        ByteCount = Cntr
        Return UnitMssg
    End Function
    Private Sub IDgroup_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IDgroup.Enter

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is not reset for each byte, so a whole frame that takes longer than RXTIMEOUT
        ' is dropped. With a 100 ms interval, a frame still open on the sixth tick (600 > 500) is
        ' abandoned.
        RxMessageTimer += Timer1.Interval
        ErrCount.Text = WMX_msg_errorcount.ToString
        If WMX_RXstate > 0 Then
            If RxMessageTimer > RXTIMEOUT Then
                ErrorWithRX()
            End If
        Else
            RxMessageTimer = 0
        End If
        ' Sending is disabled while ComState is IDLE.
        If ComState = csSTATE.IDLE Then
            SendButton.Enabled = False
        Else
            SendButton.Enabled = True
        End If
    End Sub

    Private Sub SplitContainer1_Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Panel2.Paint

    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        ' The window is hidden rather than closed, so the grid, the counts and tbl_ID survive
        ' until it is shown again.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Copies the command text before the first comma into MessageText, trimmed, so "REPORT 0 ,
    ''' Turn..." gives "REPORT 0". Nothing is copied unless the comma comes after position 1.
    ''' </summary>
    Private Sub CommandList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CommandList.MouseDown
        Try
            If InStr(CommandList.Text, ",") > 1 Then
                MessageText.Text = Trim(Strings.Left(CommandList.Text, InStr(CommandList.Text, ",") - 1))
            Else
                MessageText.Text = ""
            End If
        Catch ex As Exception
            MessageText.Text = ""
        End Try

    End Sub
    Private Sub CommandList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandList.SelectedIndexChanged
        Try

            If InStr(CommandList.Text, ",") > 1 Then

                ' Unlike the MouseDown handler, this one does not trim, so the padding spaces
                ' before the comma stay in the message.
                MessageText.Text = Strings.Left(CommandList.Text, InStr(CommandList.Text, ",") - 1)
            Else
                MessageText.Text = ""
            End If
        Catch ex As Exception
            MessageText.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Resets the grid and every count, but keeps each tbl_ID row's RSSI and Data.
    ''' </summary>
    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        RxMessageView.Rows.Clear()
        RxMessageCount = 0
        For I As Integer = 0 To MAX_ID_DECVAL
            PacketCount(I) = 0
        Next
        If tbl_ID IsNot Nothing Then
            For Each rw In tbl_ID.Rows
                rw.Item("IDcount") = 0
            Next
        End If
        If MyIDlist IsNot Nothing Then
            If MyIDlist.Visible Then MyIDlist.NumOfIntervals = 0
        End If
    End Sub

    Private Sub MessageText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MessageText.KeyDown
        If e.KeyCode = Keys.F2 Then
            ' The test string contains codes 1 to 4 and 255. BinaryEncodeWMX escapes 3, 4 and 255,
            ' while 1 and 2 are sent as they are.
            MessageText.Text = "Binary Test: 1" & Chr(1) & "2" & Chr(2) & "3" & Chr(3) & "4" & Chr(4) & "0xff" & Chr(255) & "End"
        End If
    End Sub

    Private Sub MessageText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MessageText.KeyPress

    End Sub

    Private Sub MessageText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MessageText.TextChanged

    End Sub

    Private Sub BinaryDebugCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BinaryDebugCheck.CheckedChanged
        If BinaryDebugCheck.Checked Then
            SerialViewer.Show()
        Else
            SerialViewer.Hide()
        End If
    End Sub

    Private Sub ErrorsGroup_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ErrorsGroup.Enter

    End Sub

    ''' <summary>
    ''' Toggles auto send. Starting requires a FirstID, takes the tick interval from AutoInterval
    ''' and begins at FirstID.
    ''' </summary>
    Private Sub StartAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartAuto.Click
        Try
            If Not AutoSendWMX Then
                AutoSendStatus.Text = "Initializing."
                If FirstID.Text.Length > 0 Then
                    CurrentAutoID = FirstID.Text
                    AutoSendWMX = True
                    AutoSendTimer.Interval = CInt(AutoInterval.Value)
                    AutoSendTimer.Enabled = True
                    StartAuto.Text = "Stop"
                Else
                    AutoSendWMX = False
                    AutoSendStatus.Text = "Set IDs to send to."
                    StartAuto.Text = "Start"
                End If
            Else
                AutoSendWMX = False
                AutoSendStatus.Text = "-"
                AutoSendTimer.Enabled = False
                StartAuto.Text = "Start"
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' On each tick, sends MessageText to CurrentAutoID, then moves CurrentAutoID to the next hex
    ''' ID and wraps to FirstID after LastID. For the RAW format no case sets ControlByte, so it
    ''' stays 0. The ID advances even when the port is offline.
    ''' </summary>
    Private Sub AutoSendTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoSendTimer.Tick

        Dim Mssg As WMSpacket
        Dim SendWMX(1000) As Char
        Try
            If FrameFormat.SelectedItem Is Nothing Then Exit Sub
            If FrameFormat.SelectedIndex < 0 Then Exit Sub
            If AutoSendWMX Then
                Mssg = New WMSpacket
                Select Case FrameFormat.SelectedItem
                    Case WMX_MFT_CMD_NA.Text
                        Mssg.ControlByte = CByte(WMX_MFT_CMD_NA.value)
                    Case WMX_MFT_DataTXNA.Text
                        Mssg.ControlByte = CByte(WMX_MFT_DataTXNA.value)
                    Case Else

                End Select


                Mssg.ByteCount = CStr(MessageText.Text.Length)
                Mssg.DataBytes = BinaryEncodeWMX(MessageText.Text.ToArray, Mssg.ByteCount)

                Mssg.Destination = CurrentAutoID
                Mssg.Sequence = 0
                If Manager.MyCommPipe.Connected Then
                    SendWMX = Build_WMX(Mssg)
                    'Show everything that is being transmitted.
                    Dim I As Integer = 0
                    Dim NullDetected As Boolean = False
                    Do While Not NullDetected And I < MAX_WMX_LEN
                        SerialViewer.UpdateTXviewer(SendWMX(I), Asc(SendWMX(I)))
                        If Asc(SendWMX(I)) = 4 Then NullDetected = True
                        I += 1
                    Loop
                    SerialViewer.Refresh()
                    Manager.MyCommPipe.Write(New String(SendWMX, 0, I))
                    AutoSendStatus.Text = "WMX to " & CurrentAutoID
                Else
                    AutoSendStatus.Text = "Off-Line. Cannot send."
                End If
            End If

        Catch ex As Exception

        End Try

        Try

            ' Example: with FirstID "0001" and LastID "0003", the IDs run 1, 2, 3, then 4 > 3
            ' wraps back to 1.
            Dim T As Integer = CInt(CLng("&H" & Trim(CurrentAutoID)) + 1)
            Dim L As Integer = CInt(CLng("&H" & Trim(LastID.Text)))
            If T > L Then
                T = CInt(CLng("&H" & Trim(FirstID.Text)))
            End If

            ' Hex adds no leading zeros, so the next destination is "2" rather than "0002".
            CurrentAutoID = Hex(T)
        Catch ex As Exception
            ' An ID that cannot be parsed restarts the cycle at FirstID.
            CurrentAutoID = FirstID.Text
        End Try
    End Sub

    Private Sub BinaryTestButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
   

    End Sub

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist. The tbl_ID schema built here is
    ''' what got_data and ClearButton rely on.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        tbl_ID = New DataTable
        Dim A As DataColumn = New DataColumn
        A.ColumnName = "ID"
        A.DataType = Type.GetType("System.String")
        tbl_ID.Columns.Add(A)
        A = New DataColumn
        A.ColumnName = "RSSI"
        A.DataType = Type.GetType("System.Int32")
        tbl_ID.Columns.Add(A)
        A = New DataColumn
        A.ColumnName = "IDcount"
        A.DataType = Type.GetType("System.Int32")
        tbl_ID.Columns.Add(A)
        A = New DataColumn
        A.ColumnName = "Data"
        A.DataType = Type.GetType("System.String")
        tbl_ID.Columns.Add(A)

    End Sub

    Private Sub FrameTypeGroup_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrameTypeGroup.Enter

    End Sub

    ''' <summary>
    ''' The IDlist window is created once and reused, and each double-click rebinds it to tbl_ID.
    ''' </summary>
    Private Sub FrameTypeGroup_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FrameTypeGroup.MouseDoubleClick
        If MyIDlist Is Nothing Then
            MyIDlist = New IDlist
        End If
        MyIDlist.Visible = True
        MyIDlist.DataGridView1.DataSource = tbl_ID
    End Sub
End Class
