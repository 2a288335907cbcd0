''' <summary>
''' Holds GPS and TDMA settings as feature objects plus an ordered list of digital trigger bits, and
''' derives integer masks from that list. DigitalBit records one input bit's function, its bit
''' number and an inverted flag; GPSparamters fills its list through AddInputBit, and BuildTrigMasks
''' turns list order into TrigMask, TrigPol and TrigEx. The Copy methods push values into objects
''' this instance already holds, so fields that are Nothing here stay Nothing. Exceptions inside
''' these methods are caught and discarded, keeping whatever was assigned before the failure.
''' </summary>
Public Class DigitalBit
    Public value As BITFUNCTION
    Public bitnumber As Integer
    Public inverted As Boolean = False
    Public Sub New()
        inverted = False
        value = BITFUNCTION.NOTUSED
    End Sub
    ''' <summary>
    ''' The arguments are only read, so passing them ByRef leaves the caller's variables unchanged.
    ''' </summary>
    Public Sub New(ByRef bnum As Integer, ByRef vl As BITFUNCTION, ByRef inv As Boolean)
        inverted = False
        Try
            inverted = inv
            value = vl
            bitnumber = bnum
        Catch ex As Exception

        End Try
    End Sub
    Public Sub Copy(ByRef db As DigitalBit)
        Try
            ' A Nothing source leaves this bit as it was.
            If db IsNot Nothing Then
                value = db.value
                bitnumber = db.bitnumber
                inverted = db.inverted
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
Public Class GPSparamters
    Public GPSmodes As WindowsApplication1.FeatureSetting

    Public WPTprefix As WindowsApplication1.Feature


    Public NMEAout As WindowsApplication1.Feature
    Public NMEArate As WindowsApplication1.Feature
    Public NMEAmask As WindowsApplication1.BinMaskedSetting

    Public TXrate As WindowsApplication1.Feature
    Public IDLErate As WindowsApplication1.Feature
    Public ProxTrigger As WindowsApplication1.Feature
    Public TrigDx As WindowsApplication1.Feature
    Public TrigBits As List(Of DigitalBit) = New List(Of DigitalBit)
    Public TrigSpeed As WindowsApplication1.Feature

    Friend TrigMask As Integer = 0
    Friend TrigPol As Integer = 0
    Friend TrigEx As Integer = 0
    ''' <summary>
    ''' Only features already present here receive data; a feature that is Nothing here is not
    ''' created.
    ''' </summary>
    Public Sub Copy(ByRef inf As GPSparamters)
        Dim i As Integer = 0
        Try
            If (inf Is Nothing) Then
                Exit Sub
            End If

            If (WPTprefix IsNot Nothing) Then
                WPTprefix.Copy(inf.WPTprefix)
            End If


            If (NMEAout IsNot Nothing) Then
                NMEAout.Copy(inf.NMEAout)
            End If

            If (GPSmodes IsNot Nothing) Then
                GPSmodes.Copy(inf.GPSmodes)
            End If

            If (NMEArate IsNot Nothing) Then
                NMEArate.Copy(inf.NMEArate)
            End If

            ' The mask is transferred as a value through ChangeValue and is skipped when either
            ' side is Nothing.
            If (NMEAmask IsNot Nothing) AndAlso (inf.NMEAmask IsNot Nothing) Then
                NMEAmask.ChangeValue(inf.NMEAmask.Value)
            End If

            If (TXrate IsNot Nothing) Then
                TXrate.Copy(inf.TXrate)
            End If

            If (IDLErate IsNot Nothing) Then
                IDLErate.Copy(inf.IDLErate)
            End If

            If (ProxTrigger IsNot Nothing) Then
                ProxTrigger.Copy(inf.ProxTrigger)
            End If

            If (TrigDx IsNot Nothing) Then
                TrigDx.Copy(inf.TrigDx)

            End If

            If (ProxTrigger IsNot Nothing) Then
                ProxTrigger.Copy(inf.ProxTrigger)

            End If

            If (TrigSpeed IsNot Nothing) Then
                TrigSpeed.Copy(inf.TrigSpeed)

            End If

            ' The masks are copied directly, so they match the source even when the bit lists
            ' differ; BuildTrigMasks recomputes them from this list.
            TrigMask = inf.TrigMask
            TrigPol = inf.TrigPol
            TrigEx = inf.TrigEx

            ' Bits are paired by list position: with 4 bits here and 2 in the source, bits 0 and 1
            ' are overwritten while 2 and 3 keep their settings, and source bits past this list's
            ' length are ignored. Because `And` evaluates both operands, inf.TrigBits.Count is
            ' read even when TrigBits is Nothing.
            If TrigBits IsNot Nothing And inf.TrigBits.Count > 0 Then
                For Each db As DigitalBit In TrigBits
                    Dim ddb As DigitalBit = Nothing
                    If i < inf.TrigBits.Count Then
                        ddb = inf.TrigBits.Item(i)
                    End If
                    If ddb IsNot Nothing Then
                        db.Copy(ddb)
                    End If
                    i = i + 1
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The new bit has inverted set to False. Its position in the list, not b, is the position that
    ''' BuildTrigMasks and GetTrigbit use.
    ''' </summary>
    Public Sub AddInputBit(ByVal b As Integer, ByVal t As BITFUNCTION)
        Try
            If TrigBits Is Nothing Then
                TrigBits = New List(Of DigitalBit)
            End If
            Dim db As DigitalBit = New DigitalBit
            db.value = t
            db.bitnumber = b
            TrigBits.Add(db)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' An index past the end gives NOTUSED. A negative index raises an exception, which is caught,
    ''' and the function then returns the default BITFUNCTION value.
    ''' </summary>
    Public Function GetTrigbit(ByVal bt As Int32) As BITFUNCTION
        Try
            If bt >= TrigBits.Count Then
                Return BITFUNCTION.NOTUSED
            End If
            Return trigbits(bt).value
        Catch

        End Try
    End Function
    ''' <summary>
    ''' The bit at list position m maps to mask value 2^m. OUTPUT sets only TrigMask, INHIBIT also
    ''' sets TrigPol, EXCITE also sets TrigEx, and NOTUSED sets nothing. For the list OUTPUT,
    ''' INHIBIT, NOTUSED, EXCITE, the results are TrigMask 11, TrigPol 2 and TrigEx 8. The inverted
    ''' flag does not affect any mask.
    ''' </summary>
    Public Sub BuildTrigMasks()
        Dim m As Integer = 0

        ' The masks are reset first so that repeated calls do not accumulate.
        TrigMask = 0
        TrigPol = 0
        TrigEx = 0
        Try
            For Each db As DigitalBit In TrigBits

                Select Case db.value
                    Case BITFUNCTION.NOTUSED
                    Case BITFUNCTION.OUTPUT
                        ' 2 ^ m yields a Double, which is converted back to Integer on assignment.
                        TrigMask = TrigMask + 2 ^ (m)
                    Case BITFUNCTION.INHIBIT
                        TrigMask = TrigMask + 2 ^ (m)
                        TrigPol = TrigPol + 2 ^ (m)
                    Case BITFUNCTION.EXCITE
                        TrigMask = TrigMask + 2 ^ (m)
                        TrigEx = TrigEx + 2 ^ (m)
                End Select


                m = m + 1
            Next
        Catch ex As Exception

        End Try
    End Sub
End Class
Public Class TDMAparameters
    Public SlotTime As WindowsApplication1.Feature
    Public EpochTime As WindowsApplication1.Feature
    Public SlotQuantity As WindowsApplication1.Feature
    Public SlotNumber As WindowsApplication1.Feature

    ''' <summary>
    ''' Assigns references, so afterwards this instance and tdp share the same Feature objects. A
    ''' field that is Nothing here is not filled in.
    ''' </summary>
    Public Sub Copy(ByRef tdp As TDMAparameters)
        Try
            If SlotTime IsNot Nothing Then
                SlotTime = tdp.SlotTime
            End If
            If EpochTime IsNot Nothing Then
                EpochTime = tdp.EpochTime
            End If
            If SlotQuantity IsNot Nothing Then
                SlotQuantity = tdp.SlotQuantity
            End If
            If SlotNumber IsNot Nothing Then
                SlotNumber = tdp.SlotNumber
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
Class GPSmodeType
    Public modevalue As Integer = 0
    Public text As String = ""
    Public command As String = ""
    Public parm As String = ""
    Sub New()

    End Sub
    ''' <summary>
    ''' CInt throws for a Val that is not numeric. Neither constructor sets parm.
    ''' </summary>
    Friend Sub New(ByVal ModeText As String, ByVal Val As String, ByVal cmd As String)
        text = ModeText
        command = cmd
        modevalue = CInt(Val)
    End Sub
End Class
Public Class IOmodeType
    Public modevalue As Integer = 0
    Public text As String = ""
    Public command As String = ""
    Public parm As String = ""
    Friend Sub New()

    End Sub
    ''' <summary>
    ''' Same parsing as GPSmodeType: Val must be numeric, and parm stays empty.
    ''' </summary>
    Friend Sub New(ByVal ModeText As String, ByVal Val As String, ByVal cmd As String)
        text = ModeText
        command = cmd
        modevalue = CInt(Val)
    End Sub

End Class
