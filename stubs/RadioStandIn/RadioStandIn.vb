' Stand-in for the radio modem, which cannot be plugged into these machines. It plays the radio on
' a TCP link: it listens on 127.0.0.1 (the program is then the "TCP Client") or calls the program
' (the program is then the "TCP Server"). In data mode it prints what arrives as hex, answers WMX
' frames and passes bytes typed on its console (\xHH for a byte) to the program; "+++" enters
' command mode, where it answers queries from its own table of settings, stores what is set and
' prints each command; ATRESET enters its bootloader, which takes a file by XMODEM.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class Radio
    Public Enum Modes
        Data
        Password
        Command
        Bootloader
        Xmodem
    End Enum

    Public Model As String = "RV-M7"
    Public PassWord As String = ""
    Public AbsentIDs As New List(Of String)
    Public Settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public RX(99), TX(99) As Double
    Public BW(99) As String
    Public Repeater(4) As String
    Public Mode As Modes = Modes.Data
    Public Log As TextWriter = Console.Out
    ' What the last XMODEM transfer delivered, padding after the final CTRL-Z removed.
    Public Received As Byte()

    Private Link As NetworkStream
    Private LineIn As New StringBuilder
    Private Pluses As Integer
    Private Frame As New List(Of Byte)
    Private Blocks As New MemoryStream
    Private NextBlock As Byte
    Private LastC As Date

    Public Sub New(ByVal model As String, ByVal serial As String, ByVal version As String)
        Me.Model = model
        Dim defaults As String = "ATSL=" & serial & ",ATVR=" & version & ",ATR2=5,ATHP=1,ATL=0,ATSM=0,ATCD=-100,ATMY=1234,TOID=1000," &
            "ATMK=FFFF,ATLA=0001,ATBC=0,ATRV=0,ATPO=100,ATTT=256,ATHX=0,ATXR=0,ATXT=0,ATGP=0,ATCT=60000,ATCH=0,ATBD=3,ATR1=0," &
            "ATE=0,ATIO=0,ATND=8,ATNB=0,ATNS=1,ATR3=20,ATJF=3800,DATAMUTE=0,GPS=1,IDLERATE=0,NMEAMASK=0,NMEAOUT=0,NMEARATE=0," &
            "PROX=0,TRIGDX=0,TRIGSPEED=0,TXRATE=0,PREFIX=RV,TDMATIME=0,SLOTNUM=1,SLOTQTY=1,SLOTTIME=0,MANDOWN=0,TRIGBITS=0," &
            "TRIGPOL=0,TRIGEX=0,ATEN=0,KEYPHRASE=0,ATRT=0,ATR9=0,ATRL=0,ATRH=0,AT$P=0,ATR8=0,ATR0=0,ATRA=-110"
        For Each pair As String In defaults.Split(","c)
            Settings(pair.Split("="c)(0)) = pair.Split("="c)(1)
        Next
        For ch As Integer = 1 To 99
            RX(ch) = 450 + ch * 0.025
            TX(ch) = RX(ch)
            BW(ch) = "W"
        Next
        For n As Integer = 1 To 4
            Repeater(n) = "0000 0000 0000 0000"
        Next
    End Sub

    ' Listens on 127.0.0.1:port and serves one caller at a time, for as long as the process runs.
    Public Sub Listen(ByVal port As Integer)
        Dim server As New TcpListener(IPAddress.Loopback, port)
        server.Start()
        Log.WriteLine("Radio " & Model & " listening on 127.0.0.1:" & port)
        Dim t As New Thread(Sub()
                                Do
                                    Serve(server.AcceptTcpClient())
                                Loop
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    ' Calls the program's server, and calls again whenever the link drops.
    Public Sub ConnectTo(ByVal host As String, ByVal port As Integer)
        Dim t As New Thread(Sub()
                                Do
                                    Try
                                        Serve(New TcpClient(host, port))
                                    Catch ex As SocketException
                                    End Try
                                    Thread.Sleep(1000)
                                Loop
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Log.WriteLine("Connected: " & client.Client.RemoteEndPoint.ToString)
        Link = client.GetStream()
        Mode = Modes.Data
        Dim buf(4095) As Byte
        Try
            Do
                If client.Available > 0 Then
                    Dim n As Integer = Link.Read(buf, 0, buf.Length)
                    If n = 0 Then Exit Do
                    SyncLock Me
                        For i As Integer = 0 To n - 1
                            Take(buf(i))
                        Next
                    End SyncLock
                ElseIf client.Client.Poll(10000, SelectMode.SelectRead) AndAlso client.Available = 0 Then
                    Exit Do
                End If
                If Mode = Modes.Xmodem AndAlso Blocks.Length = 0 AndAlso Frame.Count = 0 AndAlso Now.Subtract(LastC).TotalMilliseconds > 1000 Then
                    LastC = Now
                    Send("C")
                End If
            Loop
        Catch ex As IOException
        End Try
        client.Close()
        Link = Nothing
        Log.WriteLine("Disconnected.")
    End Sub

    Public Sub Send(ByVal s As String)
        SendBytes(Encoding.GetEncoding(28591).GetBytes(s))
    End Sub

    Public Sub SendBytes(ByVal b As Byte())
        Try
            If Link IsNot Nothing Then Link.Write(b, 0, b.Length)
        Catch ex As IOException
        End Try
    End Sub

    Private Sub Take(ByVal b As Byte)
        Select Case Mode
            Case Modes.Data
                Log.Write(b.ToString("X2") & " ")
                If b = AscW("+"c) Then Pluses += 1 Else Pluses = 0
                If Pluses = 3 Then
                    Pluses = 0
                    Frame.Clear()
                    Log.WriteLine()
                    Log.WriteLine("+++ command mode")
                    Send(vbCrLf & Model & vbCrLf & "OK" & vbCrLf)
                    Mode = Modes.Command
                    LineIn.Clear()
                    If PassWord.Length > 0 Then Send("Password:") : Mode = Modes.Password
                Else
                    TakeFrameByte(b)
                End If
            Case Modes.Xmodem
                TakeXmodemByte(b)
            Case Else
                If b = 13 Then
                    Dim line As String = LineIn.ToString.Trim
                    LineIn.Clear()
                    If Mode = Modes.Password Then
                        CheckPassWord(line)
                    ElseIf Mode = Modes.Bootloader Then
                        Bootload(line)
                    ElseIf line.Length > 0 Then
                        Log.WriteLine("> " & line)
                        Answer(line)
                    End If
                ElseIf b >= 32 Then
                    LineIn.Append(ChrW(b))
                End If
        End Select
    End Sub

    Private Sub CheckPassWord(ByVal line As String)
        If line = PassWord Then
            Log.WriteLine("Password accepted.")
            Send("OK" & vbCrLf)
            Mode = Modes.Command
        Else
            Log.WriteLine("Wrong password: " & line)
            Send("ERROR" & vbCrLf)
            Mode = Modes.Data
        End If
    End Sub

    ' A query is the command alone and gets its value and OK; a set stores its parameter and gets
    ' OK; what the radio does not know gets ERROR.
    Private Sub Answer(ByVal line As String)
        Dim sp As Integer = line.IndexOf(" "c)
        Dim cmd As String = If(sp < 0, line, line.Substring(0, sp)).ToUpper
        Dim parm As String = If(sp < 0, "", line.Substring(sp + 1).Trim)
        Dim ch As Integer = CInt(Settings("ATHP"))
        Dim reply As String = Nothing
        Select Case cmd
            Case "ATF"
                Dim sb As New StringBuilder
                For n As Integer = 1 To Channels()
                    sb.Append(String.Format("CH{0:00} TX={1:0.000}" & vbCrLf & "CH{0:00} RX={2:0.000}" & vbCrLf, n, TX(n), RX(n)))
                Next
                reply = sb.ToString.TrimEnd
            Case "ATHP"
                If parm.Length > 0 AndAlso Val(parm) >= 1 AndAlso Val(parm) <= Channels() Then Settings("ATHP") = CInt(Val(parm)).ToString Else reply = Settings("ATHP")
            Case "ATFR"
                If parm.Length > 0 Then RX(ch) = Val(parm) Else reply = RX(ch).ToString("0.000")
            Case "ATFT"
                If parm.Length > 0 Then TX(ch) = Val(parm) Else reply = TX(ch).ToString("0.000")
            Case "ATBW"
                If parm.Length > 0 Then BW(ch) = parm.ToUpper Else reply = BW(ch)
            Case "ATX"
                If parm.Length = 0 Then
                    reply = String.Join(vbCrLf, Enumerable.Range(1, 4).Select(Function(n) "ENTRY " & n & " " & Repeater(n)))
                Else
                    Dim words As String() = parm.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    If words(0) >= "1" And words(0) <= "4" And words.Length = 5 Then Repeater(CInt(words(0))) = String.Join(" ", words.Skip(1))
                End If
            Case "BAND"
                reply = "UHF 450.000 470.000"
            Case "ATRQ"
                ' A carrier at 451.000 MHz: the nearer the receive frequency, the stronger.
                reply = CInt(-120 + 60 / (1 + ((RX(ch) - 451) / 0.05) ^ 2)).ToString
            Case "PING"
                Log.WriteLine("Ping to " & parm)
                If AbsentIDs.Contains(parm) Then Send("TIMEOUT" & vbCrLf) Else Send("<RPR>" & vbCrLf & "FROM=" & parm & vbCrLf & "-87" & vbCrLf & "</RPR>" & vbCrLf)
                Return
            Case "STAT"
                reply = "Statistics " & parm & vbCrLf & "Packets sent: 12" & vbCrLf & "Packets received: 34"
            Case "EXIT", "ATCN", "ATSV"
                Mode = Modes.Data
            Case "ATRESET"
                Send("OK" & vbCrLf)
                Mode = Modes.Bootloader
                Log.WriteLine("Bootloader.")
                Return
            Case "OFF", "ATTD", "AT$A", "AT$B", "ATFX"
            Case Else
                If Not Settings.ContainsKey(cmd) Then
                    Send("ERROR" & vbCrLf)
                    Return
                End If
                If parm.Length > 0 Then Settings(cmd) = parm Else reply = Settings(cmd)
        End Select
        If reply Is Nothing Then Send("OK" & vbCrLf) Else Send(vbCrLf & reply & vbCrLf & "OK" & vbCrLf)
    End Sub

    Private Function Channels() As Integer
        If Model = "RV-M7-GX" Then Return 5
        Return 6
    End Function

    ' The bootloader answers a bare CR with its banner and prompt, and FW with a prompt, after
    ' which it waits for the file by XMODEM (CRC).
    Private Sub Bootload(ByVal line As String)
        If line.ToUpper = "FW" Then
            Log.WriteLine("Bootloader: receiving by XMODEM.")
            Send(vbCrLf & "FW>")
            Blocks = New MemoryStream
            Frame.Clear()
            NextBlock = 1
            LastC = Date.MinValue
            Mode = Modes.Xmodem
        Else
            Send(vbCrLf & "Bootloader" & vbCrLf & "RVBL>")
        End If
    End Sub

    Private Sub TakeXmodemByte(ByVal b As Byte)
        If Frame.Count = 0 And b = 4 Then
            Send(ChrW(6))
            Dim data As Byte() = Blocks.ToArray
            Dim last As Integer = Array.LastIndexOf(data, CByte(&H1A))
            If last >= data.Length - 128 AndAlso data.Skip(last + 1).All(Function(x) x = 0) Then ReDim Preserve data(last - 1)
            Received = data
            Dim md5 As String = BitConverter.ToString(System.Security.Cryptography.MD5.Create().ComputeHash(data)).Replace("-", "").ToLower
            Log.WriteLine("XMODEM received " & data.Length & " bytes (" & Blocks.Length & " with padding), md5 " & md5)
            Mode = Modes.Data
            Return
        End If
        If Frame.Count = 0 And b = &H18 Then
            Log.WriteLine("XMODEM cancelled by the sender.")
            Mode = Modes.Data
            Return
        End If
        If Frame.Count = 0 And b <> 1 Then Return
        Frame.Add(b)
        If Frame.Count < 133 Then Return
        Dim f As Byte() = Frame.ToArray
        Frame.Clear()
        Dim crc As Integer = 0
        For i As Integer = 3 To 130
            crc = crc Xor (CInt(f(i)) << 8)
            For j As Integer = 0 To 7
                crc = If((crc And &H8000) <> 0, (crc << 1) Xor &H1021, crc << 1) And &HFFFF
            Next
        Next
        If f(2) <> (255 - f(1)) Or crc <> (CInt(f(131)) << 8 Or f(132)) Then
            Log.WriteLine("XMODEM block " & f(1) & " bad, NAK.")
            Send(ChrW(&H15))
        ElseIf f(1) = NextBlock Then
            Blocks.Write(f, 3, 128)
            NextBlock = CByte((NextBlock + 1) And &HFF)
            Send(ChrW(6))
        Else
            Send(ChrW(6)) ' a repeat of the block already taken
        End If
    End Sub

    ' WMX frames from the program: SOH ctrl dest ! src " [seq] # group STX data DLE ETX EOT, with
    ' FF, 03, 04 and 0D in the data sent as FF then FF less the byte, each byte read as the
    ' character of that code. A data frame (40) is answered with a data frame (42) from the
    ' addressed radio, a command frame (44) with a response (45) holding the value of that command
    ' in this radio's table.
    Private Sub TakeFrameByte(ByVal b As Byte)
        If Frame.Count = 0 And b <> 1 Then Return
        Frame.Add(b)
        If b <> 4 Then Return
        Dim text As String = Encoding.GetEncoding(28591).GetString(Frame.ToArray)
        Frame.Clear()
        Dim sot As Integer = text.IndexOf(ChrW(2))
        Dim bang As Integer = text.IndexOf("!"c)
        Dim quote As Integer = text.IndexOf(""""c)
        If text.Length < 4 Or sot < 0 Or bang < 0 Or quote < bang Or quote > sot Then Return
        Dim ctrl As Integer = AscW(text(1))
        Dim dest As String = text.Substring(2, bang - 2)
        Dim src As String = text.Substring(bang + 1, quote - bang - 1)
        Dim data As New StringBuilder
        Dim i As Integer = sot + 1
        Do While i < text.Length AndAlso Not (text(i) = ChrW(&H10) AndAlso i + 1 < text.Length AndAlso text(i + 1) = ChrW(3))
            If text(i) = ChrW(&HFF) And i + 1 < text.Length Then i += 1 : data.Append(ChrW(&HFF - AscW(text(i)))) Else data.Append(text(i))
            i += 1
        Loop
        Log.WriteLine()
        Log.WriteLine("WMX frame " & ctrl.ToString("X2") & " to " & dest & " from " & src & ": " & data.ToString)
        Dim answer As String
        Select Case ctrl
            Case &H40
                answer = data.ToString
                ctrl = &H42
            Case &H44
                Dim cmd As String = data.ToString.Trim
                answer = If(Settings.ContainsKey(cmd), Settings(cmd), "ERROR")
                ctrl = &H45
            Case Else
                Return
        End Select
        Dim reply As New List(Of Byte) From {1, CByte(ctrl)}
        ' The addressed radio answers with its own ID, four hex digits however it was addressed.
        reply.AddRange(Encoding.ASCII.GetBytes(src & "!" & Right("0000" & dest, 4) & "$87"))
        reply.Add(2)
        For Each c As Char In answer
            Dim v As Integer = AscW(c) And &HFF
            If v = &HFF Or v = 3 Or v = 4 Or v = &HD Then reply.Add(&HFF) : v = &HFF - v
            reply.Add(CByte(v))
        Next
        reply.AddRange(New Byte() {&H10, 3, 4})
        SendBytes(reply.ToArray)
    End Sub
End Class

Module Program
    ' RadioStandIn [--listen PORT | --connect HOST PORT] [--model M] [--serial S] [--version V]
    '              [--password P] [--absent ID,ID]
    Sub Main(ByVal args As String())
        Dim opt As New Dictionary(Of String, String) From {{"--listen", "2323"}, {"--model", "RV-M7"}, {"--serial", "10042"}, {"--version", "D45"}, {"--password", ""}, {"--absent", ""}}
        Dim host As String = Nothing
        For i As Integer = 0 To args.Length - 2
            If args(i) = "--connect" Then host = args(i + 1) : opt("--listen") = args(i + 2) : Exit For
            If opt.ContainsKey(args(i)) Then opt(args(i)) = args(i + 1)
        Next
        Dim r As New Radio(opt("--model"), opt("--serial"), opt("--version"))
        r.PassWord = opt("--password")
        r.AbsentIDs.AddRange(opt("--absent").Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries))
        If host Is Nothing Then r.Listen(CInt(opt("--listen"))) Else r.ConnectTo(host, CInt(opt("--listen")))
        ' Each console line goes to the program as it is, \xHH standing for one byte.
        Do
            Dim line As String = Console.ReadLine()
            If line Is Nothing Then Thread.Sleep(Timeout.Infinite)
            Dim bytes As New List(Of Byte)
            Dim k As Integer = 0
            Do While k < line.Length
                If line(k) = "\"c AndAlso k + 3 < line.Length AndAlso line(k + 1) = "x"c Then
                    bytes.Add(Convert.ToByte(line.Substring(k + 2, 2), 16)) : k += 4
                Else
                    bytes.Add(CByte(AscW(line(k)) And &HFF)) : k += 1
                End If
            Loop
            SyncLock r
                r.SendBytes(bytes.ToArray)
            End SyncLock
        Loop
    End Sub
End Module
