''' <summary>
''' Builds a POCSAG paging transmission for the record in TransmitPage and packs it into bytes for a
''' serial link, and also holds the program's shared settings, user records and buffers as public
''' fields. BuildBeep first fills eight batches of the 1-based BitStream with sync and idle
''' codewords. It then overwrites the address codeword in the frame chosen by the capcode's low
''' three bits and, for numeric or alpha pages, the message codewords that follow it. InsertAddress,
''' InsertNumeric and InsertAlpha each set a codeword's 21 data bits and call ComputeBCH to fill its
''' check and parity bits. TXPage must run after BuildBeep, because it reads BitStream and
''' BatchesToSend to fill TxBytes and set BytePoint and MaxBytesToSend.
''' </summary>
Public Class POCSAG

    ''' <summary>
    ''' BuildBeep reads only Code, Type and Message from this record; a Type other than TypeNumeric,
    ''' TypeTone or TypeAlpha gets an address codeword and a Beep but no message codewords.
    ''' </summary>
    Structure Pocsag  'Pocsag data record
        Dim Code As String           'Capcode to send to
        Dim Message As String        'Message to send
        Dim AlertMode As Integer     'Alerting mode cp for timed / rp for repeat
        Dim Type As Integer          'Message type
    End Structure
    Structure Record  'Data storage structure
        Dim ID As Integer            'Position in storage array
        Dim Name As String           'Name of pager holder
        Dim HisCode As String        'Capcode
        Dim Type As Integer          'Message type
        Dim Number_of_pages As Integer 'Number of pages sent
        Dim LastPage As String       'Last time a page was sent formated as 'dd/mm/yyyy  hh:mm:ss'

    End Structure

    ''' <summary>
    ''' Input to BuildBeep, so Code, Type and Message must be set before it is called.
    ''' </summary>
    Public TransmitPage As Pocsag
    Public Response As Integer               'Response from paging terminal
    Public ComOK As Boolean                   'Com port initialized
    Public FileOK As Boolean                  'Data file loaded
    Public DiagON As Boolean                  'Diagnostic mode on
    Public PageProOK As Boolean               'Diagnostic carrier on
    Public BaudRate As String                    'Baud rate of com port
    Public ComBuff, Statusbuffer As String
    Public TermMode As Boolean                'Terminal mode
    Public InsertLF As Boolean                'If true line feeds will be inserted
    Public TerminalEnable As Boolean          'Flag to enable terminal to send data
    Public PPBaud As Integer                  'Baud rate 512 only
    Public PPInvert As Boolean                'Wether data is inverted or not
    Public Configurable As Boolean
    Public pagecount As Integer
    Public Userfile As String
    Public PPDirectory As String
    Public Capcode, Last_code, OriginalCode As String
    Public PagerType As Integer
    Public MessageToSend As String
    Public BatchesToSend As Integer
    Public ComPort As String
    Public PageSuccess As Boolean
    Public LastMessage As String

    '         Signal buffer creation
    '         ----------------------

    Public BitStream(8000) As Integer                'Data to be sent to pager array
    Public NumberOfBits As Integer           'Length of list
    Public Const ComBufferSize As Integer = 1000
    ''' <summary>
    ''' TXPage fills this from index 1. BytePoint is the next index to send and MaxBytesToSend the
    ''' last filled index.
    ''' </summary>
    Public TxBytes(1000) As Byte            'Bytes to send
    Public BytePoint As Integer             'points to the next byte to move into send buffer
    Public MaxBytesToSend As Integer        'Number of bytes in buffer


    ''' <summary>
    ''' 544 bits is one 32-bit sync codeword plus eight frames of two 32-bit codewords. Several
    ''' methods also use the literal 544.
    ''' </summary>
    Public Const BatchSize As Integer = 544            'bits
    ''' <summary>
    ''' Equals the 72 bytes of eight bits each that TXPage places ahead of the packed bitstream.
    ''' </summary>
    Public Const PreambleLength As Integer = 576
    ''' <summary>
    ''' 1999999 is below 2^21 = 2097152, so a capcode fits in the 18 address bits plus the 3
    ''' frame-select bits.
    ''' </summary>
    Public Const MaxCapValue As Long = 1999999
    Public Const MaxCapLength As Integer = 7
    Public Const MaxMessageLength As Integer = 200     'characters
    Public Const MaxRecords As Integer = 999
    Public Const MaxNameLength As Integer = 50
    Public Const MaxTermBuff As Integer = 5000
    Public Const PageProWait As Double = 4          'Time to wait for response from pageprog
    Public Const QuickResponse As Double = 1 / 2    'PageProg minimum response time

    Public Const StatBufMax As Integer = 2000
    Public Beeper(1000) As Record              ' User array
    Public TempUser As Record                  ' Temp storage for record
    Public LastDeletedRecord As Record          ' Used for UNDO deletion
    Public TotalRecords As Integer           ' Number of active records in array
    Public Selected As Integer               ' Index to active array item
    Public Record_point As Integer            ' Holds actual array index 
    Public Top_of_list As Integer            ' Holds actual array index
    Public Beepfile, INIfile As String
    Public AddMode As Boolean
    ''' <summary>
    ''' TXPage builds the byte buffer only while this is nonzero, and it leaves the value at 2.
    ''' </summary>
    Public TxStatus As Integer               '0 = ok, 1 = busy, 2 = search busy
    Public TOT As Integer
    Public FirstReset As Boolean
    ''' <summary>
    ''' These values go straight into the address codeword's two function bits: 0 sets neither, 1
    ''' sets the bit at offset 20, and 3 sets the bits at offsets 19 and 20.
    ''' </summary>
    Public Const TypeNumeric As Integer = 0
    Public Const TypeAlpha As Integer = 3
    Public Const TypeTone As Integer = 1
    Public Const PPHeight As Integer = 6400
    Public Const PPWidth As Integer = 5600
    Public Const StatHeight As Integer = 285
    Public Const Boarder As Integer = 200
    Public Const MaxINILines As Integer = 99  'Maximum number of lines in array
    Public INILine(MaxINILines) As String      'All lines will be held in here
    Public NumberOfINILines As Integer   'Number of active lines
    Public INIChange As Boolean
    Public SoftwareName As String

    ''' <summary>
    ''' Returns seven characters, least significant bit first, so bits above 6 are dropped. For
    ''' example, 67 ('C') gives "1100001".
    ''' </summary>
    Public Function ConvertToBinary(ByVal Dec As Integer) As String
        Dim Value As Integer
        Dim SubStr As String = ""
        For i As Integer = 0 To 6
            Value = CInt(2 ^ i)
            If (Value And Dec) = Value Then
                SubStr = SubStr & "1"
            Else : SubStr = SubStr & "0"
            End If
        Next
        ConvertToBinary = SubStr
    End Function

    Public Sub BuildBeep()
        ' Constructs a paging buffer

        Dim Faddress, FrameCount, BatchToSend, Batch As Integer
        Dim INTValue As Integer
        Dim LongValue As Long
        NumberOfBits = 0
        ' Starts at one batch; InsertAlpha and InsertNumeric raise it each time they spill into
        ' another batch.
        BatchesToSend = 1

        ' Build Preamble -----
        For Batch = 1 To 8
            ' Every codeword slot of all eight batches starts as idle, so any slot the address or
            ' message does not overwrite is sent as idle.
            For FrameCount = 0 To 7
                InsertIdle(BatchSize * (Batch - 1) + 33 + FrameCount * 64)
                InsertIdle(BatchSize * (Batch - 1) + 65 + FrameCount * 64)
            Next
            ' The sync word occupies bits 1 to 32 of each batch, ahead of the idle slots written
            ' above, so the order of these writes does not matter.
            InsertSync(((Batch - 1) * 544) + 1)
        Next

        ' Check if page is here-------

        LongValue = Val(TransmitPage.Code)  'Convert page address into long integer

        ' The low three bits select the frame. For example, capcode 1234567 gives 7, so the
        ' address goes at bit 481 and the message starts in the second codeword at 513.
        INTValue = LongValue And 7
        InsertAddress(INTValue, TransmitPage.Code, TransmitPage.Type)

        Select Case TransmitPage.Type
            Case TypeNumeric
                ' ConvertToNumeric rewrites the message in place, so the length test sees the
                ' filtered text. Tone pages send only the address codeword.
                ConvertToNumeric(TransmitPage.Message)
                If Len(TransmitPage.Message) > 0 Then InsertNumeric(1, INTValue, TransmitPage.Message)
            Case TypeTone
            Case TypeAlpha
                If Len(TransmitPage.Message) > 0 Then InsertAlpha(1, INTValue, TransmitPage.Message)
            Case Else
                Beep()
        End Select
    End Sub

    ''' <summary>
    ''' Truncates to MaxMessageLength characters and appends seven bits per character, so 200
    ''' characters give at most 1400 bits.
    ''' </summary>
    Public Sub ConvertToBits(ByVal TextIn As String, ByRef BitsOut As String)
        Dim Code As String
        Dim Character As String
        Dim Variable As Integer
        BitsOut = ""
        If Len(TextIn) > MaxMessageLength Then TextIn = Left(TextIn, MaxMessageLength)
        For Variable = 1 To Len(TextIn)
            Character = Mid(TextIn, Variable, 1)
            BitsOut = BitsOut & ConvertToBinary(Asc(Character))
        Next
    End Sub


    'Creates a 7bit alphanumeric bit stream for transmission
    Public Sub InsertAlpha(ByVal Batch As Integer, ByVal FNum As Integer, ByVal Message As String)
        Dim Bits As String
        Dim BatchCount As Integer = Batch
        Dim End_Reached As Boolean = False
        ' Starts in the second codeword of address frame FNum and takes 20 message bits per
        ' codeword. For example, 3 characters give 21 bits, which fill two codewords, the second
        ' holding 1 bit and 19 zero bits. Within 200 characters the 70 codewords needed fit in at
        ' most six batches, all of them prefilled by BuildBeep.
        Message = Trim(Message)
        Dim FrameCount As Integer = FNum
        Dim FrameCodeWords As Integer = 1
        Dim FrameType As Integer
        Dim FrameBits As Integer
        FrameBits = (Int(Len(Message) * 7 / 20) + 1)
        FrameType = Int(FrameBits / 2) + 1

        Dim Remainder As Integer = (Len(Message)) * 7
        Dim BitLine As Integer = 1
        ConvertToBits(Message, Bits)
        While (End_Reached = False)
            ' With BitLine 1 this is the second codeword of the frame and with BitLine 0 the
            ' first; the leading bit is set to 1 to mark a message codeword.
            Dim Xpoint As Integer = 32 + ((BatchCount - 1) * 544) + (32 * BitLine) + (64 * FrameCount) + 1
            BitStream(Xpoint) = 1
            Dim Wordvalue As Long = 0
            Dim Latch As Integer = 1
            For CodeWordCount = 1 To 20
                ' Appending "0" makes an exhausted bit string yield zeros, which pad the last
                ' codeword.
                If (Left(Bits & "0", 1) = "0") Then
                    BitStream(Xpoint + Latch) = 0
                Else : BitStream(Xpoint + Latch) = 1
                End If
                If (Len(Bits) > 0) Then Bits = Right(Bits, Len(Bits) - 1)
                Latch = Latch + 1
            Next CodeWordCount
            ComputeBCH(Xpoint)
            BitLine = BitLine + 1
            ' BitLine runs 1, 0, 1, 0…, and the frame advances after each second codeword.
            If (BitLine = 2) Then
                BitLine = 0
                FrameCount = FrameCount + 1
            End If
            If (Len(Bits) = 0) Then End_Reached = True
            ' After frame 7 the message continues in the next batch: a sync word goes at its start
            ' and writing resumes at frame 0, first codeword.
            If ((FrameCount > 7) And (End_Reached = False)) Then
                BatchCount = BatchCount + 1
                If BatchesToSend < BatchCount Then BatchesToSend = BatchCount
                InsertSync(((BatchCount - 1) * 544) + 1)
                FrameCount = 0
                BitLine = 0
            End If
        End While

    End Sub

    'Creates a 5bit Numeric bit stream for transmission
    Public Sub InsertNumeric(ByVal Batch As Integer, ByVal FNum As Integer, ByVal Message As String)
        Dim BatchCount As Integer = Batch
        Dim End_Reached As Boolean = False
        ' Packs five 4-bit digit codes into each codeword after the address. The text must already
        ' be filtered by ConvertToNumeric.
        Message = Trim(Message)
        Dim FrameCount As Integer = FNum
        Dim Latch As Integer = 1
        Dim FrameCodeWords As Integer
        Dim FrameType As Integer
        FrameCodeWords = Int((Len(Message) + 4) / 5)
        FrameType = Int(FrameCodeWords / 2) + 1

        Dim BitLine As Integer = 1
        While (End_Reached = False)
            Dim Xpoint As Integer = 32 + ((BatchCount - 1) * 544) + (32 * BitLine) + (64 * FrameCount) + 1
            BitStream(Xpoint) = 1
            Dim Wordvalue As Long = 0
            Dim CodeWord As Integer
            Dim Character As String
            For CodeWordCount = 1 To 5
                ' Past the end of the text, slots are filled with 3, the same value Numeric
                ' returns for a space. A length that is a multiple of 5 therefore adds one
                ' codeword made entirely of filler, so "12345" takes two codewords.
                If (Len(Message) >= Latch) Then
                    Character = Mid(Message, Latch, 1)
                    CodeWord = Numeric(Character)
                Else
                    CodeWord = 3 'Character 3 used as a stop char
                    End_Reached = True
                End If
                Latch = Latch + 1
                ' Each code takes four bits, with the first character in the highest nibble.
                Wordvalue = Wordvalue * 16 + CodeWord
            Next CodeWordCount
            Dim CodewordBitcount As Long = 0
            For CodeWordCount = 0 To 19
                Dim lngValue As Long = CLng(2 ^ CodeWordCount)

                ' Bit i of Wordvalue goes to offset 20-i, so bit 19 lands right after the flag bit
                ' and bit 0 lands at offset 20.
                If (lngValue And Wordvalue) > 0 Then
                    BitStream(Xpoint + (20 - CodeWordCount)) = 1
                Else : BitStream(Xpoint + (20 - CodeWordCount)) = 0
                End If

            Next CodeWordCount

            ComputeBCH(Xpoint)
            BitLine = BitLine + 1
            If (BitLine = 2) Then
                BitLine = 0
                FrameCount = FrameCount + 1
            End If
            If ((FrameCount > 7) And (End_Reached = False)) Then
                BatchCount = BatchCount + 1
                If BatchesToSend < BatchCount Then BatchesToSend = BatchCount
                InsertSync(((BatchCount - 1) * 544) + 1)
                FrameCount = 0
                BitLine = 0
            End If
        End While
    End Sub

    ''' <summary>
    ''' Keeps only the characters listed below, dropping all others, then trims spaces from the
    ''' ends.
    ''' </summary>
    Public Sub ConvertToNumeric(ByRef st As String)
        'Converts characters into a 4 bit numeric code to be sent to the pager

        Dim chrX, Scp As String
        Scp = ""
        For Ptr = 1 To Len(st)
            chrX = Mid(st, Ptr, 1)

            ' InStr returns a position, and any nonzero position counts as True.
            If InStr("0123456789 U-[]", chrX) Then
                Scp = Scp & chrX
            End If
        Next
        st = Trim(Scp)
    End Sub

    ''' <summary>
    ''' Returns the zero-based position of the character in the lookup string. For example, '0'
    ''' gives 0 and '1' gives 8. A character not found gives 3, the same value as a space.
    ''' </summary>
    Public Function Numeric(ByVal TC As String) As Integer
        Dim CharPoint As Integer
        CharPoint = InStr(1, "084 2?6]195-3U7[", Left(TC, 1))

        If (CharPoint > 0) Then
            CharPoint = CharPoint - 1
        Else : CharPoint = 3
        End If
        Numeric = CharPoint
    End Function

    Public Sub TXPage()
        'this function converts the bitstream into 8 bit uart format
        'for sending out to the serial port
        Dim BitCount, ByteCount, TotalBits, Position, CharPointer As Integer
        Dim BitCounter As Integer

        ' With TxStatus at 0 the send buffer is marked empty and nothing is packed.
        If (TxStatus = 0) Then
            MaxBytesToSend = 0
        Else
            TxStatus = 2 'tx busy

            'now loop to load all the words into the buffer
            TotalBits = BatchesToSend * 544
            ' Writes 72 lead-in bytes of value 170 to indices 1 to 72.
            CharPointer = Int(9 * 8)
            For BitCount = 1 To CharPointer
                TxBytes(BitCount) = 170
            Next
            ByteCount = CharPointer

            Dim Done As Boolean = False
            Position = 1
            While (Not Done)
                Dim TValue As Byte = 0
                ' Packs eight BitStream bits into one byte, with the first bit as the most
                ' significant.
                For BitCounter = 0 To 7
                    If (BitStream(Position + BitCounter) = 1) Then TValue = TValue + 2 ^ (7 - BitCounter)
                    TotalBits = TotalBits - 1
                Next

                ByteCount = ByteCount + 1
                TxBytes(ByteCount) = TValue
                Position = Position + 8
                ' The loop stops only when TotalBits goes below zero, so it packs one byte past
                ' the batches. For example, one batch of 544 bits gives 69 data bytes.
                If (TotalBits < 0) Then Done = True
            End While

            ' A final 170 byte follows. For one batch, MaxBytesToSend = 72 + 69 + 1 = 142.
            ByteCount = ByteCount + 1
            TxBytes(ByteCount) = 170
            BytePoint = 1
            MaxBytesToSend = ByteCount
        End If
    End Sub

    ''' <summary>
    ''' Writes the address codeword of batch 1 at frame FrameNumber, with a flag bit of 0 and bits 3
    ''' to 20 of the capcode placed most significant first.
    ''' </summary>
    Public Sub InsertAddress(ByVal FrameNumber As Integer, ByVal Address As String, ByVal Source As Integer)
        'Converts the capcode into a bitstream for transmission
        Dim Faddress As Long
        Dim FrameStart As Integer
        Dim AddressCopy As Integer

        Faddress = Val(Address)
        ' For example, FrameNumber 7 gives 32 + 448 + 1 = 481.
        FrameStart = 32 + (64 * FrameNumber) + 1
        Dim CharPoint As Integer
        BitStream(FrameStart) = 0   'Assigns the address word to the block
        For CharPoint = 0 To 17
            ' Capcode bit CharPoint+3 goes to offset 18-CharPoint, so bit 20 lands at offset 1 and
            ' bit 3 at offset 18. The low three bits are carried by the frame position instead.
            If (Faddress And (2 ^ (CharPoint + 3))) > 0 Then
                BitStream(FrameStart + 18 - CharPoint) = 1
            Else : BitStream(FrameStart + 18 - CharPoint) = 0
            End If

        Next

        ' These bits are only set, never cleared, so a zero depends on the idle word already
        ' written there by BuildBeep, which holds 0 at offsets 19 and 20.
        If (Source And 1) > 0 Then BitStream(FrameStart + 20) = 1
        If (Source And 2) > 0 Then BitStream(FrameStart + 19) = 1

        ComputeBCH(FrameStart)

    End Sub

    ''' <summary>
    ''' Writes the fixed 32-bit idle codeword at Spoint, with its first bit 0 like an address word.
    ''' </summary>
    Public Sub InsertIdle(ByVal Spoint As Integer)
        BitStream(Spoint) = 0 'Assigns the idle word to the block...
        BitStream(Spoint + 1) = 1
        BitStream(Spoint + 2) = 1
        BitStream(Spoint + 3) = 1
        BitStream(Spoint + 4) = 1
        BitStream(Spoint + 5) = 0
        BitStream(Spoint + 6) = 1
        BitStream(Spoint + 7) = 0
        BitStream(Spoint + 8) = 1
        BitStream(Spoint + 9) = 0
        BitStream(Spoint + 10) = 0
        BitStream(Spoint + 11) = 0
        BitStream(Spoint + 12) = 1
        BitStream(Spoint + 13) = 0
        BitStream(Spoint + 14) = 0
        BitStream(Spoint + 15) = 1
        BitStream(Spoint + 16) = 1
        BitStream(Spoint + 17) = 1
        BitStream(Spoint + 18) = 0
        BitStream(Spoint + 19) = 0
        BitStream(Spoint + 20) = 0
        BitStream(Spoint + 21) = 0
        BitStream(Spoint + 22) = 0
        BitStream(Spoint + 23) = 1
        BitStream(Spoint + 24) = 1
        BitStream(Spoint + 25) = 0
        BitStream(Spoint + 26) = 0
        BitStream(Spoint + 27) = 1
        BitStream(Spoint + 28) = 0
        BitStream(Spoint + 29) = 1
        BitStream(Spoint + 30) = 1
        BitStream(Spoint + 31) = 1
    End Sub
    ''' <summary>
    ''' Writes the fixed 32-bit sync codeword that opens every batch.
    ''' </summary>
    Public Sub InsertSync(ByVal Spoint As Integer)
        BitStream(Spoint) = 0 'the sync codeword
        BitStream(Spoint + 1) = 1
        BitStream(Spoint + 2) = 1
        BitStream(Spoint + 3) = 1
        BitStream(Spoint + 4) = 1
        BitStream(Spoint + 5) = 1
        BitStream(Spoint + 6) = 0
        BitStream(Spoint + 7) = 0
        BitStream(Spoint + 8) = 1
        BitStream(Spoint + 9) = 1
        BitStream(Spoint + 10) = 0
        BitStream(Spoint + 11) = 1
        BitStream(Spoint + 12) = 0
        BitStream(Spoint + 13) = 0
        BitStream(Spoint + 14) = 1
        BitStream(Spoint + 15) = 0
        BitStream(Spoint + 16) = 0
        BitStream(Spoint + 17) = 0
        BitStream(Spoint + 18) = 0
        BitStream(Spoint + 19) = 1
        BitStream(Spoint + 20) = 0
        BitStream(Spoint + 21) = 1
        BitStream(Spoint + 22) = 0
        BitStream(Spoint + 23) = 1
        BitStream(Spoint + 24) = 1
        BitStream(Spoint + 25) = 1
        BitStream(Spoint + 26) = 0
        BitStream(Spoint + 27) = 1
        BitStream(Spoint + 28) = 1
        BitStream(Spoint + 29) = 0
        BitStream(Spoint + 30) = 0
        BitStream(Spoint + 31) = 0
    End Sub

    ''' <summary>
    ''' Treats offsets 0 to 20 at BitPos as data and overwrites offsets 21 to 31, so callers must
    ''' write all 21 data bits before calling.
    ''' </summary>
    Public Sub ComputeBCH(ByVal BitPos As Integer)
        ' Compute the BCH code and parity bits and replace parity bits in list
        Dim Parity(32), Stor(32) As Integer
        Dim Tstr As String = ""
        For i As Integer = 0 To 32 Step 1
            Parity(i) = 0
        Next

        ' Copies the 21 data bits. Stor(21) to Stor(32) stay zero from Dim, which appends ten zero
        ' bits for the division.
        For i As Integer = 0 To 20 Step 1
            Stor(i) = (BitStream(BitPos + i))
            Tstr = Tstr & Str(Stor(i))
        Next
        Tstr = Tstr & ":"

            ' Long division in modulo 2: whenever the leading bit is 1, the 11-bit generator with
            ' terms at positions 0, 1, 2, 4, 5, 7 and 10 is XORed in, then everything shifts left
            ' once, 21 times in all.
            For j As Integer = 0 To 20 Step 1
                If (Stor(0) = 1) Then
                    Stor(0) = Stor(0) Xor 1
                    Stor(1) = Stor(1) Xor 1
                    Stor(2) = Stor(2) Xor 1
                    Stor(4) = Stor(4) Xor 1
                    Stor(5) = Stor(5) Xor 1
                    Stor(7) = Stor(7) Xor 1
                    Stor(10) = Stor(10) Xor 1
                End If

                ' Stor(32) is never written, so the shift always pulls in zeros.
                For i As Integer = 0 To 31 Step 1
                    Stor(i) = Stor(i + 1)
                Next
            Next
            ' After 21 shifts, the first ten entries hold the remainder, which becomes the check
            ' bits at offsets 21 to 30.
            For i As Integer = 0 To 9 Step 1
                BitStream(BitPos + 21 + i) = Stor(i)
            Next

        Dim ParityBit As Integer = 0
        ' Even parity over the first 31 bits. For example, 13 ones give a parity bit of 1, making
        ' 14 ones in the codeword.
        For k As Integer = 0 To 30 Step 1
            ParityBit = ParityBit + BitStream(BitPos + k)
        Next
        ParityBit = ParityBit And 1

        BitStream(BitPos + 31) = ParityBit
    End Sub

End Class
