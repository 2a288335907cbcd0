''' <summary>
''' Holds one unit model's settings as typed feature objects, along with channel, serial port and
''' generic feature lists. MergeSettings pulls values from a master model into this one, mostly
''' through Copy into objects this model already holds. FeatureExists, GetFeature and GetFrequency
''' look up features and channels. GetListOfCommands flattens the setting objects into one list, and
''' SaveObjectValue writes a text value into a given object when its command matches. The
''' constructor creates only RepeterEnabled, so most members can be Nothing and the methods test for
''' that before use.
''' </summary>
Public Class TornetoModel

    Public ModelNumber As FeatureSetting
    Public Description As String = "" 'Model Name
    Public Comments As String = ""
    Public DateSaved As Date = Now   'When this file was last updated
    Public SerialNumber As FeatureSetting
    Public FirmwareVersion As FeatureSetting
    Public UpperBandFreq As FeatureSetting
    Public LowerBandFreq As FeatureSetting
    ''' <summary>
    ''' Channel entries. MergeSettings pairs them with the master's by list position, while
    ''' GetFrequency finds them by ChannelNumber.
    ''' </summary>
    Public Channels As List(Of Frequency)
    ''' <summary>
    ''' MergeSettings merges only the first port, but GetListOfCommands lists the settings of every
    ''' port.
    ''' </summary>
    Public ComPorts As List(Of SerialComPort)
    ''' <summary>
    ''' Generic features keyed by their Command text. The match is exact in MergeSettings but
    ''' ignores case and surrounding spaces in FeatureExists and GetFeature.
    ''' </summary>
    Public Features As List(Of Feature)

    'class members, some as object, used for commands with unique command numbers
    Public OTAbaud As FeatureSetting
    Public Repeater As RepeaterSetting
    Public Channel As IntegerFeature
    ''' <summary>
    ''' Unlike most members, MergeSettings replaces Crypto with the master's object even when this
    ''' model has none.
    ''' </summary>
    Friend Crypto As FeatureSetting
    Public SleepModes, LEDmodes As FeatureSetting
    Public CDthreshold As IntegerFeature
    Public GPSfeatures As GPSparamters
    Public TDMAsettings As TDMAparameters
    Public MyID As HexSetting
    Public TOID As HexSetting
    Public ListenID As HexSetting
    Public IDMask As HexSetting
    Public BusyChanLock As Feature
    Public RemoteAccess As Feature
    Public PersonalLocFeatures As PersonalLocator
    Public RFpowerSetting As IntegerFeature
    Public MaxPacketSize As IntegerFeature
    Public CommandModeTimeout As IntegerFeature
    Public SingleHop As BinaryFeature
    ''' <summary>
    ''' The only member the constructor creates, yet MergeSettings replaces it outright with the
    ''' master's object, even when that is Nothing.
    ''' </summary>
    Public RepeterEnabled As BinaryFeature
    Public RepeaterDelay As IntegerFeature
    Public GroupNumber As IntegerFeature

    'Get this from the modems, is an Enum from frmMain
    Public BootLoader As BOOTLOADERS = BOOTLOADERS.BOOT_NONE
    Public FirmwareFile As String = ""

    Friend CommandIFBW As String = ""
    Friend CommandFreqList As String = "ATF"
    Friend MinBootRev As String = ""
    Friend IFprogrammable As Boolean = False

    'some commands have differences between modems 
    Friend CommandBAND As String = "BAND"

    Dim MAXFRQ As Integer = 99

    ''' <summary>
    ''' Builds only RepeterEnabled. Every other feature object and list stays Nothing until assigned
    ''' from outside. If the BinaryFeature constructor throws, the Catch swallows it and
    ''' RepeterEnabled stays Nothing.
    ''' </summary>
    Friend Sub New()
        Try
            RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' rm is the master model. Descriptive text fields are overwritten. Most feature objects are
    ''' updated in place through Copy only when both sides hold one, so a member missing on either
    ''' side keeps its current state. Repeater, Crypto, FirmwareVersion, both band limits and
    ''' RepeterEnabled are assigned directly instead.
    ''' </summary>
    Sub MergeSettings(ByRef rm As TornetoModel)
        'from a master model load the non-changeable values into a config file model.  
        'Any non-changeable values will be gotten from
        'model descriptor files that come with each release.  This
        'allows new units and bandwidths to be added without needing to reprogram all of the units.
        Dim MDDElement As Integer
        ModelNumber = rm.ModelNumber
        Description = rm.Description
        DateSaved = rm.DateSaved
        Comments = rm.Comments

        ' This guard recurs below. When either side is Nothing the member is skipped and keeps its
        ' current value.
        If Not rm.OTAbaud Is Nothing And Not OTAbaud Is Nothing Then
            OTAbaud.Copy(rm.OTAbaud)
        End If

        'frequencies
        If Not rm.Channels Is Nothing And Not Channels Is Nothing Then
            ' Channels pair up by index, not by ChannelNumber, and only frequencies and bandwidth
            ' are copied. Master entries beyond this model's list are skipped, so no channels are
            ' added. For example, a master with 5 entries and a model with 3 updates only indices
            ' 0 to 2.
            For MDDElement = 0 To rm.Channels.Count
                If MDDElement < Channels.Count Then
                    ' A failure on one channel is swallowed and the loop moves on to the next
                    ' index.
                    Try
                        Channels(MDDElement).TXfreq = rm.Channels(MDDElement).TXfreq
                        Channels(MDDElement).RXfreq = rm.Channels(MDDElement).RXfreq
                        Channels(MDDElement).Bandwidth = rm.Channels(MDDElement).Bandwidth
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

        ' Copy in the extra features!
        If Not rm.Repeater Is Nothing And Not Repeater Is Nothing Then Repeater = rm.Repeater
        ' Only the master's Crypto needs to exist; this model's Crypto is replaced even when it
        ' was Nothing.
        If Not rm.Crypto Is Nothing Then Crypto = rm.Crypto

        If Not rm.MaxPacketSize Is Nothing And Not MaxPacketSize Is Nothing Then
            MaxPacketSize.Copy(rm.MaxPacketSize)
        End If

        If Not rm.GroupNumber Is Nothing And Not GroupNumber Is Nothing Then
            GroupNumber.Copy(rm.GroupNumber)
        End If

        If Not rm.Channel Is Nothing And Not Channel Is Nothing Then Channel.Copy(rm.Channel)
        If Not rm.SleepModes Is Nothing And Not SleepModes Is Nothing Then SleepModes.Copy(rm.SleepModes)
        If Not rm.LEDmodes Is Nothing And Not LEDmodes Is Nothing Then LEDmodes.Copy(rm.LEDmodes)
        If Not rm.CDthreshold Is Nothing And Not CDthreshold Is Nothing Then CDthreshold.Copy(rm.CDthreshold)

        ' Copies only the Value into this model's own SerialNumber object. Unlike the guarded
        ' members, this needs both SerialNumber objects to exist. There is no Try here, so a
        ' Nothing on either side raises an exception back to the caller.
        SerialNumber.Value = rm.SerialNumber.Value
        ' Assigned outright. FeatureSetting is a reference type, since it is tested with Is
        ' Nothing, so both models then refer to the same object, or both hold Nothing.
        FirmwareVersion = rm.FirmwareVersion

        If Not rm.MyID Is Nothing And Not MyID Is Nothing Then
            MyID.Copy(rm.MyID)
        End If

        If Not rm.TOID Is Nothing And Not TOID Is Nothing Then TOID.Copy(rm.TOID)
        If Not rm.ListenID Is Nothing And Not ListenID Is Nothing Then ListenID.Copy(rm.ListenID)
        If Not rm.IDMask Is Nothing And Not IDMask Is Nothing Then IDMask.Copy(rm.IDMask)
        If Not rm.BusyChanLock Is Nothing And Not BusyChanLock Is Nothing Then BusyChanLock.Copy(rm.BusyChanLock)
        If Not rm.RemoteAccess Is Nothing And Not RemoteAccess Is Nothing Then RemoteAccess.Copy(rm.RemoteAccess)

        ' Only the first port of each list is merged; later ports in either model are left alone.
        If Not rm.ComPorts Is Nothing And Not ComPorts Is Nothing AndAlso rm.ComPorts.Count > 0 Then
            Dim portIndex As Integer = 0
            Dim port = rm.ComPorts(0)
            ' An exception on any port field silently skips the remaining port fields, while the
            ' fields already copied stay copied.
            Try
                If Not port Is Nothing Then
                    ' Values go into this model's existing port setting objects; the port objects
                    ' themselves are not replaced.
                    ComPorts(0).BaudRate.Value = port.BaudRate.Value
                    ComPorts(0).CDOperation.Value = port.CDOperation.Value
                    ComPorts(0).Descr = port.Descr
                    ComPorts(0).Echo.Value = port.Echo.Value
                    ' A port made by the default constructor has no flow control setting.
                    If Not port.HardwareFlowControl Is Nothing And Not ComPorts(0).HardwareFlowControl Is Nothing Then ComPorts(0).HardwareFlowControl.Value = port.HardwareFlowControl.Value
                    ComPorts(0).IOmode.Value = port.IOmode.Value
                    ComPorts(0).NumDataBits.Value = port.NumDataBits.Value
                    ComPorts(0).Parity.Value = port.Parity.Value
                    ComPorts(0).StopBits.Value = port.StopBits.Value
                    ComPorts(0).Timeout.Copy(rm.ComPorts(0).Timeout)
                    ComPorts(0).CTSthreshold.Copy(port.CTSthreshold)
                End If
            Catch ex As Exception
            End Try
        End If

        If Not rm.TDMAsettings Is Nothing And Not TDMAsettings Is Nothing Then
            TDMAsettings.Copy(rm.TDMAsettings)
        End If
        If Not rm.GPSfeatures Is Nothing And Not GPSfeatures Is Nothing Then
            GPSfeatures.Copy(rm.GPSfeatures)
        End If
        If Not rm.RFpowerSetting Is Nothing And Not RFpowerSetting Is Nothing Then
            RFpowerSetting.Copy(rm.RFpowerSetting)
        End If
        If Not rm.PersonalLocFeatures Is Nothing And Not PersonalLocFeatures Is Nothing Then
            PersonalLocFeatures.Copy(rm.PersonalLocFeatures)
        End If

        '======================UPDATED FOR 3.0.1.9 ===========
        UpperBandFreq = rm.UpperBandFreq
        ' Both band limits, the upper one just above as well, are taken from rm as they are,
        ' Nothing included, and shared with it.
        LowerBandFreq = rm.LowerBandFreq
        '=======================================================


        If Not rm.Features Is Nothing And Not Features Is Nothing Then
            ' For each master feature, every feature here with the same Command gets its Value, so
            ' duplicates are all updated. The match is exact, including case and spaces. Features
            ' found only in rm are not added.
            Dim rconfig As Feature
            For Each rmf As Feature In rm.Features
                For Each rconfig In Features
                    If rconfig.Command = rmf.Command Then
                        rconfig.Value = rmf.Value
                    End If
                Next
            Next
        End If

        ' These three are taken from rm without a Nothing check, so a master lacking
        ' RepeterEnabled leaves this model without one as well.
        RepeterEnabled = rm.RepeterEnabled
        IFprogrammable = rm.IFprogrammable
        MinBootRev = rm.MinBootRev
        If Not rm.SingleHop Is Nothing And Not SingleHop Is Nothing Then SingleHop.Copy(rm.SingleHop)
        If Not rm.RepeaterDelay Is Nothing And Not RepeaterDelay Is Nothing Then RepeaterDelay.Copy(rm.RepeaterDelay)
        If Not rm.CommandModeTimeout Is Nothing And Not CommandModeTimeout Is Nothing Then CommandModeTimeout.Copy(rm.CommandModeTimeout)

    End Sub

    ''' <summary>
    ''' Compares Command text after trimming and upper-casing, so " ab" matches "AB". Returns False
    ''' when Features is missing or empty.
    ''' </summary>
    Function FeatureExists(ByRef feat As String) As Boolean
        If Features Is Nothing Then Return False
        If Features.Count = 0 Then Return False
        For Each f As Feature In Features
            If f.Command.ToUpper.Trim = feat.ToUpper.Trim Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Uses the same matching as FeatureExists and returns the stored Feature itself, so changes
    ''' made through the result change this model. With no list or an empty list it returns a new
    ''' Feature. With a non-empty list and no match it returns Nothing, so callers must handle both
    ''' cases.
    ''' </summary>
    Function GetFeature(ByRef feat As String) As Feature
        Dim r As New Feature()
        If Features Is Nothing Then Return r
        If Features.Count = 0 Then Return r
        For Each f As Feature In Features
            If f.Command.ToUpper.Trim = feat.ToUpper.Trim Then
                Return f
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes s into ob when ob's Command equals command ignoring case; surrounding spaces still
    ''' count. IntegerFeature gets s parsed by Subs.StringToInt. BinaryFeature gets s trimmed in
    ''' CommandProp. BinMaskedSetting gets the parsed integer through ChangeValue. The other types
    ''' get s trimmed. The TypeOf tests are separate Ifs, so an object passing several is written by
    ''' each matching branch. Exceptions are swallowed and every path returns False, so only the
    ''' change to ob shows that a write happened.
    ''' </summary>
    Function SaveObjectValue(ByRef command As String, ByRef ob As Object, ByRef s As String) As Boolean
        Try
            If Not ob Is Nothing Then
                If TypeOf (ob) Is IntegerFeature Then
                    Dim ip As IntegerFeature = CType(ob, IntegerFeature)
                    If ip.Command.ToUpper = command.ToUpper Then
                        ip.Value = Subs.StringToInt(s)
                    End If
                End If
                If TypeOf (ob) Is Feature Then
                    Dim ip As Feature = CType(ob, Feature)
                    If ip.Command.ToUpper = command.ToUpper Then
                        ip.Value = s.Trim
                    End If
                End If
                If TypeOf (ob) Is FeatureSetting Then
                    Dim ip As FeatureSetting = CType(ob, FeatureSetting)
                    If ip.Command.ToUpper = command.ToUpper Then
                        ip.Value = s.Trim
                    End If
                End If
                If TypeOf (ob) Is BinaryFeature Then
                    Dim ip As BinaryFeature = CType(ob, BinaryFeature)
                    If ip.Command.ToUpper = command.ToUpper Then
                        ip.CommandProp = s.Trim
                    End If
                End If
                If TypeOf (ob) Is HexSetting Then
                    Dim ip As HexSetting = CType(ob, HexSetting)
                    If ip.Command.ToUpper = command.ToUpper Then
                        ip.Value = s.Trim
                    End If
                End If
                If TypeOf (ob) Is BinMaskedSetting Then
                    Dim ival As Integer = 0
                    Dim ip As BinMaskedSetting = CType(ob, BinMaskedSetting)
                    If ip.Command.ToUpper = command.ToUpper Then
                        ival = Subs.StringToInt(s)
                        ip.ChangeValue(ival)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Replaces pm with a new list, discarding whatever the caller passed in; ByRef makes the new
    ''' list visible to the caller. Objects go in a fixed order: the single settings, then each
    ''' generic Feature, then the fields of each port, then the GPS, TDMA and personal-locator
    ''' settings. Nothing entries are skipped. An exception partway through leaves only what was
    ''' added so far.
    ''' </summary>
    Sub GetListOfCommands(ByRef pm As List(Of Object))

        pm = New List(Of Object)

        Try

            If Not OTAbaud Is Nothing Then pm.Add(OTAbaud)
            If Not Channel Is Nothing Then pm.Add(Channel)
            If Not LEDmodes Is Nothing Then pm.Add(LEDmodes)
            If Not SleepModes Is Nothing Then pm.Add(SleepModes)
            If Not CDthreshold Is Nothing Then pm.Add(CDthreshold)
            If Not MyID Is Nothing Then pm.Add(MyID)
            If Not TOID Is Nothing Then pm.Add(TOID)
            If Not IDMask Is Nothing Then pm.Add(IDMask)
            If Not ListenID Is Nothing Then pm.Add(ListenID)
            If Not BusyChanLock Is Nothing Then pm.Add(BusyChanLock)
            If Not RemoteAccess Is Nothing Then pm.Add(RemoteAccess)
            If Not RFpowerSetting Is Nothing Then pm.Add(RFpowerSetting)
            If Not MaxPacketSize Is Nothing Then pm.Add(MaxPacketSize)
            If Not SingleHop Is Nothing Then pm.Add(SingleHop)
            If Not RepeterEnabled Is Nothing Then pm.Add(RepeterEnabled)
            If Not RepeaterDelay Is Nothing Then pm.Add(RepeaterDelay)
            If Not GroupNumber Is Nothing Then pm.Add(GroupNumber)
            If Not CommandModeTimeout Is Nothing Then pm.Add(CommandModeTimeout)

            If Not Features Is Nothing Then
                For Each f As Feature In Features
                    If Not f Is Nothing Then
                        pm.Add(f)
                    End If
                Next
            End If


            ' Each port is read without its own Nothing test, so a Nothing port ends the listing
            ' through the Catch below.
            If Not ComPorts Is Nothing Then
                For Each port As SerialComPort In ComPorts
                    If Not port.BaudRate Is Nothing Then pm.Add(port.BaudRate)
                    If Not port.CDOperation Is Nothing Then pm.Add(port.CDOperation)
                    If Not port.Echo Is Nothing Then pm.Add(port.Echo)
                    If Not port.HardwareFlowControl Is Nothing Then pm.Add(port.HardwareFlowControl)
                    If Not port.IOmode Is Nothing Then pm.Add(port.IOmode)
                    If Not port.NumDataBits Is Nothing Then pm.Add(port.NumDataBits)
                    If Not port.Parity Is Nothing Then pm.Add(port.Parity)
                    If Not port.StopBits Is Nothing Then pm.Add(port.StopBits)
                    If Not port.Timeout Is Nothing Then pm.Add(port.Timeout)
                    If Not port.CTSthreshold Is Nothing Then pm.Add(port.CTSthreshold)
                Next
            End If
            If Not GPSfeatures Is Nothing Then
                If Not GPSfeatures.GPSmodes Is Nothing Then pm.Add(GPSfeatures.GPSmodes)
                If Not GPSfeatures.IDLErate Is Nothing Then pm.Add(GPSfeatures.IDLErate)
                If Not GPSfeatures.NMEAmask Is Nothing Then pm.Add(GPSfeatures.NMEAmask)
                If Not GPSfeatures.NMEAout Is Nothing Then pm.Add(GPSfeatures.NMEAout)
                If Not GPSfeatures.NMEArate Is Nothing Then pm.Add(GPSfeatures.NMEArate)
                If Not GPSfeatures.ProxTrigger Is Nothing Then pm.Add(GPSfeatures.ProxTrigger)
                If Not GPSfeatures.TrigDx Is Nothing Then pm.Add(GPSfeatures.TrigDx)
                If Not GPSfeatures.TrigSpeed Is Nothing Then pm.Add(GPSfeatures.TrigSpeed)
                If Not GPSfeatures.TXrate Is Nothing Then pm.Add(GPSfeatures.TXrate)
                If Not GPSfeatures.WPTprefix Is Nothing Then pm.Add(GPSfeatures.WPTprefix)
            End If
            If Not TDMAsettings Is Nothing Then
                If Not TDMAsettings.EpochTime Is Nothing Then pm.Add(TDMAsettings.EpochTime)
                If Not TDMAsettings.SlotNumber Is Nothing Then pm.Add(TDMAsettings.SlotNumber)
                If Not TDMAsettings.SlotQuantity Is Nothing Then pm.Add(TDMAsettings.SlotQuantity)
                If Not TDMAsettings.SlotTime Is Nothing Then pm.Add(TDMAsettings.SlotTime)
            End If
            If Not PersonalLocFeatures Is Nothing Then
                If Not PersonalLocFeatures.ManDownTime Is Nothing Then pm.Add(PersonalLocFeatures.ManDownTime)
            End If

        Catch ex As Exception
        End Try


    End Sub


    ''' <summary>
    ''' Returns the first channel whose ChannelNumber equals cnum through retval, along with True.
    ''' On no match, or when Channels is Nothing and the exception is caught, it returns False and
    ''' leaves retval unchanged.
    ''' </summary>
    Public Function GetFrequency(ByRef cnum As Integer, ByRef retval As Frequency) As Boolean
        Try
            For Each fr As Frequency In Channels
                If fr.ChannelNumber = cnum Then
                    retval = fr
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Runs the same search, using the current Channel setting's Value as the channel number. If
    ''' Channel or Channels is Nothing, the exception is caught and False is returned.
    ''' </summary>
    Public Function GetFrequency(ByRef retval As Frequency) As Boolean
        Try
            For Each fr As Frequency In Channels
                If fr.ChannelNumber = Channel.Value Then
                    retval = fr
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function


End Class

''' <summary>
''' Holds a repeater table plus its command texts. Both constructors create an empty TableEntries
''' list, so AddEntry can append straight away.
''' </summary>
Public Class RepeaterSetting
    Public TableEntries As List(Of RepeaterTableLine)
    'the commands to send filled by the radio version
    Public Command As String = ""
    Public CommandReadAll As String = "ATX" 'read all repeater table entries
    Public Enabled As Boolean = False 'this setting is enabled or disabled

    Sub New()
        Try
            TableEntries = New List(Of RepeaterTableLine)
        Catch ex As Exception
        End Try
    End Sub

    Sub New(ByRef cmd As String, ByRef en As Boolean)
        Try
            TableEntries = New List(Of RepeaterTableLine)
            Command = cmd
            Enabled = en
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Arguments pass in order to RepeaterTableLine(fid, fmask, tid, tmask), so E2 is the from mask
    ''' and E3 the to ID. For example, AddEntry("5","F","7","0") stores FromID 5, FromMask F, ToID 7
    ''' and ToMask 0.
    ''' </summary>
    Sub AddEntry(ByVal E1 As String, ByVal E2 As String, ByVal E3 As String, ByVal E4 As String)
        Try
            Dim r As New RepeaterTableLine(E1, E2, E3, E4)
            TableEntries.Add(r)
            r = Nothing
        Catch ex As Exception
        End Try
    End Sub
End Class

''' <summary>
''' One repeater table row kept as text. Each field stays "0" when the empty constructor is used.
''' </summary>
Public Class RepeaterTableLine
    Public FromID As String = "0"
    Public ToID As String = "0"
    Public FromMask As String = "0"
    Public ToMask As String = "0"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The parameter order is from ID, from mask, to ID, to mask, which differs from the field
    ''' order above.
    ''' </summary>
    Public Sub New(ByRef fid As String, ByRef fmask As String, ByRef tid As String, ByRef tmask As String)
        Try
            FromID = fid
            ToID = tid
            Me.FromMask = fmask
            Me.ToMask = tmask
        Catch ex As Exception
        End Try
    End Sub

End Class

''' <summary>
''' Groups one serial port's settings. Most fields are created here, but HardwareFlowControl and
''' CTSthreshold have no initializer and start as Nothing.
''' </summary>
Public Class SerialComPort

    Public Descr As String = ""
    Public BaudRate As FeatureSetting = New FeatureSetting
    Public IOmode As FeatureSetting = New FeatureSetting
    Public CDOperation As FeatureSetting = New FeatureSetting
    ''' <summary>
    ''' As New with several names gives NumDataBits, Timeout and StopBits each their own
    ''' IntegerFeature instance.
    ''' </summary>
    Public NumDataBits, Timeout, StopBits As New IntegerFeature
    Public Parity As FeatureSetting = New FeatureSetting
    Public HardwareFlowControl As Feature
    Public CTSthreshold As IntegerFeature
    Public Echo As Feature = New Feature

    Sub Copy(ByRef inf As SerialComPort)
    End Sub

End Class

''' <summary>
''' ManDownTime starts as Nothing and must be set from outside. GPSmode stays -1 unless the second
''' constructor supplies a value.
''' </summary>
Public Class PersonalLocator
    Public ManDownTime As IntegerFeature
    Friend GPSmode As Integer = -1

    Sub New()
    End Sub

    Sub New(ByRef g As Integer)
        GPSmode = g
    End Sub

    ''' <summary>
    ''' Copies only ManDownTime.Value, and only when both sides have a ManDownTime; GPSmode is left
    ''' as it is.
    ''' </summary>
    Public Sub Copy(ByRef pl As PersonalLocator)
        Try

            If Not ManDownTime Is Nothing And Not pl.ManDownTime Is Nothing Then ManDownTime.Value = pl.ManDownTime.Value

        Catch ex As Exception
        End Try
    End Sub

End Class

''' <summary>
''' Four plain fields, set together by SetRate or by the four-argument constructor, which assign
''' them the same way.
''' </summary>
Public Class BaudRateType
    Public rate As Integer = 0
    Public text As String = ""
    Public command As String = ""
    Public parm As String = ""
    Sub New()
    End Sub

    Public Sub Copy(ByRef inf As BaudRateType)
    End Sub

    Friend Sub SetRate(ByVal r As Integer, ByVal t As String, ByVal c As String, ByVal p As String)
        rate = r
        text = t
        command = c
        parm = p
    End Sub

    Friend Sub New(ByVal r As Integer, ByVal t As String, ByVal c As String, ByVal p As String)
        rate = r
        text = t
        command = c
        parm = p

    End Sub


End Class

''' <summary>
''' One channel's transmit and receive frequencies with a bandwidth class and a channel number that
''' defaults to 0.
''' </summary>
Public Class Frequency

    Public TXfreq, RXfreq As Double
    Public Bandwidth As Frequency.BANDWIDTHTYPES
    Public Enum BANDWIDTHTYPES
        WIDE = 0
        NARROW = 1
        UNKNOWN = 2
        MIDBAND = 3 'future
    End Enum
    Public ChannelNumber As Integer = 0
    Public Description As String = ""
    ''' <summary>
    ''' Shared fields hold one value for all Frequency instances, so changing one affects every
    ''' channel.
    ''' </summary>
    Friend Shared TXCommand As String = "ATFT" 'used in writing just the TX frequency for channels
    Public Shared RXCommand As String = "ATFR" 'used in writing just the rx frequency for channels

    Sub New()
    End Sub

    Public Sub Copy(ByRef inf As Frequency)
    End Sub

    ''' <summary>
    ''' Sets ChannelNumber to -1 rather than the default 0, so GetFrequency does not find this entry
    ''' for any non-negative channel number.
    ''' </summary>
    Sub New(ByRef t As Double, ByRef r As Double, ByRef b As Frequency.BANDWIDTHTYPES)
        TXfreq = t
        RXfreq = r
        Bandwidth = b
        ChannelNumber = -1
    End Sub

    Sub New(ByRef t As Double, ByRef r As Double, ByRef b As Frequency.BANDWIDTHTYPES, ByRef ch As Integer)
        TXfreq = t
        RXfreq = r
        Bandwidth = b
        ChannelNumber = ch
    End Sub

End Class

''' <summary>
''' Describes one bit with text and an enabled flag. The constructor takes the text first, then the
''' bit, then the flag.
''' </summary>
Public Class BinMaskedList
    Public bit As Integer = 0
    Public Desc As String = ""
    Friend enabled As Boolean = False

    Sub New()
    End Sub

    Friend Sub New(ByVal txt As String, ByVal b As Integer, ByVal en As Boolean)
        bit = b
        Desc = txt
        enabled = en
    End Sub

End Class
