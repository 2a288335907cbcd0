''' <summary>
''' Fills a caller-supplied TornetoModel with the full configuration profile of one radio model, and
''' looks profiles up again by model string. Each Model* routine replaces the object's collections
''' with new empty lists, then assigns identity strings, command codes with defaults and ranges,
''' option tables that map string codes to display labels, a serial port, over-the-air rate choices,
''' a starting channel list and a four-entry repeater table. GPS, TDMA, crypto and personal-locator
''' objects are assigned only by the profiles that carry those features, so members a routine never
''' touches keep whatever the object held before. ModelM8, ModelSM, ModelPL and ModelPT run inside
''' Try blocks with empty Catch clauses, while the two RV-M7 routines let exceptions reach the
''' caller. FindRadioModel searches the shared MyRadios collection by the ModelNumber value, and
''' FindBaudIndex returns a list position for a numeric baud rate.
''' </summary>
Module RadioConfigurations


    ''' <summary>
    ''' Builds the RV-M7 data modem profile with no GPS, TDMA, crypto or personal-locator objects.
    ''' Because Channels, ComPorts and Features are replaced with new lists at the start, calling
    ''' this again on the same object rebuilds those lists from scratch rather than appending to
    ''' them. ByRef lets the callee replace the caller's variable, but this code only assigns
    ''' members of the object that was passed in.
    ''' </summary>
    Friend Sub ModelRVM7(ByRef radio As TornetoModel)
        radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7", False)
        radio.SerialNumber = New FeatureSetting("ATSL", "", False)
        radio.Description = "Data Radio Modem"
        ' FirmwareFile is assigned only in the two RV-M7 routines; the M8, SM, PL and PT profiles
        ' leave it at its previous value.
        radio.FirmwareFile = "2F7"
        radio.Comments = ""
        ' This empty placeholder is replaced further down by the populated ATR2 table. No Try
        ' surrounds this routine, so the placeholder is never what the caller receives.
        radio.OTAbaud = New FeatureSetting()
        ' The Add calls later in this routine need these lists to be non-Nothing, and the new
        ' lists also drop any entries left by an earlier profile.
        radio.Channels = New List(Of Frequency)
        radio.ComPorts = New List(Of SerialComPort)
        radio.Features = New List(Of Feature)
        ' This is a placeholder in the same way as OTAbaud; the ATL table built later overwrites
        ' it.
        radio.LEDmodes = New FeatureSetting
        ' Every profile in this module carries the band limits as FeatureSettings holding the
        ' strings 0 and 999.
        radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
        radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)
        radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
        ' All six profiles share the BOOT_2012 bootloader and the D40 minimum boot revision, so
        ' changing either one here does not change the other models.
        radio.BootLoader = BOOTLOADERS.BOOT_2012
        radio.MinBootRev = "D40"


        ''''''' NO GPS
        '' Create setting objects
        radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
        ' The IF bandwidth and frequency-list commands are held as bare command strings, not as
        ' setting objects. IFprogrammable is False for the RV-M7, RV-M7-GX and RV-M8 profiles and
        ' True for the three Atlas locators.
        radio.CommandIFBW = "ATBW"
        radio.IFprogrammable = False
        radio.CommandFreqList = "ATF"

        radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")
        ' The IDs are four-digit hex strings. ListenID goes through the overload that takes an
        ' extra code argument, C22, like the B- and C-prefixed codes passed to several other
        ' constructors in this module.
        radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
        radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
        radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
        radio.ListenID = New HexSetting("ATLA", "0001", False, "Listen also to this ID", "C22")

        ' No bounds are passed here, while the GX, SM, PL and PT profiles build the same ATCT
        ' setting with limits of 100 and 120000.
        radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout")

        ' The port is filled in completely and then added to ComPorts once, at the end of this
        ' block. It is the only port in this profile.
        Dim com As New SerialComPort()
        com.Descr = "Front panel serial port"
        com.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
        com.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
        com.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
        com.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
        com.Echo = New Feature("ATE", "0", False, "Char Echo")
        ' CTSthreshold uses the overload that takes a code string, B25, instead of a min and max.
        ' The GX profile never assigns it, and the SM profile sets it to Nothing.
        com.CTSthreshold = New IntegerFeature("ATJF", 3800, True, "CTS Treshold", "B25")
        ''' IO mode.. not sure what param this is ''''''''''
        com.IOmode = New FeatureSetting()
        com.IOmode.Command = "ATIO"
        com.IOmode.Expert = False
        com.IOmode.Add("0", "RS232")
        com.IOmode.Add("1", "Mimic")
        com.IOmode.Add("2", "RS485 Duplex")
        com.IOmode.Add("3", "RS485 Simplex")
        com.IOmode.Add("4", "RS422")

        ' Parity codes 0 to 4 map to the letters N, O, E, M and S. The same five-entry table is
        ' repeated in every profile.
        com.Parity = New FeatureSetting()
        com.Parity.Command = "ATNB"
        com.Parity.Expert = False
        com.Parity.Add("0", "N")
        com.Parity.Add("1", "O")
        com.Parity.Add("2", "E")
        com.Parity.Add("3", "M")
        com.Parity.Add("4", "S")

        ' Carrier detect operation is the only port option flagged Expert as True. IOmode, Parity
        ' and BaudRate are all set to False.
        com.CDOperation = New FeatureSetting()
        com.CDOperation.Command = "ATR1"
        com.CDOperation.Expert = True
        com.CDOperation.Add("0", "RF Carrier")
        com.CDOperation.Add("1", "Data Det.")
        com.CDOperation.Add("2", "Always On")

        ' The code sent is the table position, not the rate: choosing 9600 sends code 3. No
        ' default value is given here, whereas the Atlas profiles build ATBD with default 5, which
        ' is 38400 in this table.
        com.BaudRate = New FeatureSetting()
        com.BaudRate.Expert = False
        com.BaudRate.Command = "ATBD"
        com.BaudRate.Add("0", "1200")
        com.BaudRate.Add("1", "2400")
        com.BaudRate.Add("2", "4800")
        com.BaudRate.Add("3", "9600")
        com.BaudRate.Add("4", "19200")
        com.BaudRate.Add("5", "38400")
        com.BaudRate.Add("6", "57600")
        com.BaudRate.Add("7", "115200")

        radio.ComPorts.Add(com)

        ' These Feature objects reuse the command codes of BusyChanLock, com.HardwareFlowControl,
        ' RemoteAccess and CommandModeTimeout but are separate instances, so a value edited
        ' through one object does not appear on the other.
        Dim feat As New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.Features.Add(feat)
        feat = New Feature("ATCH", "0", False, "Hardware Flow Control")
        radio.Features.Add(feat)
        feat = New Feature("ATRV", "0", True, "Remote Access OTA")
        radio.Features.Add(feat)
        feat = New Feature("ATCT", "60000", False, "Command Mode Time Out")
        radio.Features.Add(feat)

        ' The defaults sit inside their ranges. RF power is 100 of 0 to 110, the carrier detect
        ' level is -110 within -127 to 0, and the group number is 0 of 0 to 255.
        radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
        radio.MaxPacketSize = New IntegerFeature("ATTT", 400, True, " Max Packet Size (Bytes)", 1, 2000)
        radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")
        radio.GroupNumber = New IntegerFeature("ATGP", 0, True, "Group Number", 0, 255, "B9")

        ' This replaces the empty LEDmodes placeholder with the ATL command, default code 0, and
        ' two options.
        radio.LEDmodes = New FeatureSetting("ATL", "0", False)
        radio.LEDmodes.Expert = False
        radio.LEDmodes.Add("0", "LEDs enabled")
        radio.LEDmodes.Add("1", "LEDs disabled")

        ' Sleep codes here run 0 to 2. The Atlas locator profiles instead offer only codes 0 and
        ' 5.
        radio.SleepModes = New FeatureSetting("ATSM", "0", True)
        radio.SleepModes.Add("0", "Normal")
        radio.SleepModes.Add("1", "DTR")
        radio.SleepModes.Add("2", "RX OFF")

        ' The default code 5 selects the 9600 2L entry. The codes are not in speed order, for
        ' example code 7 is 5142 and code 9 is 2000, so the list must not be re-sorted by rate
        ' without changing which code the radio receives.
        radio.OTAbaud = New FeatureSetting("ATR2", "5", True)
        radio.OTAbaud.Add("0", "800 2L")
        radio.OTAbaud.Add("1", "1200 2L")
        radio.OTAbaud.Add("2", "2400 2L")
        radio.OTAbaud.Add("3", "4800 2L")
        radio.OTAbaud.Add("4", "8000 4L")
        radio.OTAbaud.Add("5", "9600 2L")
        radio.OTAbaud.Add("6", "19200 4L")
        radio.OTAbaud.Add("7", "5142 2L")
        radio.OTAbaud.Add("8", "9600 4L")
        radio.OTAbaud.Add("9", "2000 2L")
        radio.OTAbaud.Add("10", "14400 4L")

        '' Create channel list
        Dim freq As Frequency
        ' The locals are reused for every channel. Each New Frequency captures the current Double
        ' values, so reassigning rx and tx afterwards does not alter entries already in Channels.
        Dim rx As Double = 150.1
        Dim tx As Double = 150.1
        Dim bw As Frequency.BANDWIDTHTYPES = Frequency.BANDWIDTHTYPES.UNKNOWN
        Dim num As Integer = 1
        freq = New Frequency(rx, tx, bw, num)
        radio.Channels.Add(freq)

        tx = 150.2
        rx = 150.2
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        num = 2
        freq = New Frequency(tx, rx, bw, num)
        radio.Channels.Add(freq)

        'frequency 3
        tx = 150.3
        rx = 150.5
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        num = 3
        freq = New Frequency(tx, rx, bw, num)
        radio.Channels.Add(freq)

        'frequency 4
        tx = 150.4
        rx = 152.2
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        num = 4
        freq = New Frequency(tx, rx, bw, num)
        radio.Channels.Add(freq)

        'frequency 5
        tx = 150.5
        rx = 153.2
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        num = 5
        freq = New Frequency(tx, rx, bw, num)
        radio.Channels.Add(freq)

        'frequency 6
        tx = 150.6
        rx = 154.2
        ' Channel 6 is the only entry in this profile given NARROW bandwidth; channels 1 to 5 use
        ' UNKNOWN.
        bw = Frequency.BANDWIDTHTYPES.NARROW
        num = 6
        freq = New Frequency(tx, rx, bw, num)
        radio.Channels.Add(freq)

        '''''''' Repeater 
        radio.Repeater = New RepeaterSetting("ATX", False)
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")


        ' RepeterEnabled is spelled as the model's member name, and the repeater starts disabled.
        radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")

        ''''' Repeater settings for multihop
        radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
        radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)


    End Sub

    ''' <summary>
    ''' Builds the RV-M7-GX GPS transponder profile. It shares RV-M7's identity, serial and
    ''' over-the-air tables, and adds crypto, TDMA parameters, GPS settings with an NMEA sentence
    ''' mask and three input bits, a DATAMUTE feature, and five channels. Several members are
    ''' assigned twice in this routine, such as BusyChanLock, RemoteAccess, SingleHop,
    ''' RepeaterDelay, OTAbaud and Repeater, and the later assignment is the one the caller keeps.
    ''' </summary>
    Friend Sub ModelRVM7GX(ByRef radio As TornetoModel)

        radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7-GX", False)
        radio.SerialNumber = New FeatureSetting("ATSL", "", False)
        radio.Description = "GPS Transponder"
        radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
        radio.Comments = ""
        radio.BootLoader = BOOTLOADERS.BOOT_2012
        radio.MinBootRev = "D40"
        radio.FirmwareFile = "2F7"
        radio.OTAbaud = New FeatureSetting()
        ' The empty RepeaterSetting is replaced by the ATX table near the end of the routine.
        radio.Repeater = New RepeaterSetting()
        radio.Channels = New List(Of Frequency)
        radio.ComPorts = New List(Of SerialComPort)
        radio.Features = New List(Of Feature)
        radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
        radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)
        radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")
        ' The 60000 default falls inside the 100 to 120000 bounds passed here.
        radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout", 100, 120000)
        ' MinValue and MaxValue are set directly on the object after construction, giving 3 and 16
        ' as bounds alongside the two option codes 0 and 1.
        radio.Crypto = New FeatureSetting("", 1, True)
        radio.Crypto.MinValue = 3
        radio.Crypto.MaxValue = 16
        radio.Crypto.Add("0", "OFF")
        radio.Crypto.Add("1", "AES")
        ' The TDMA parameters use Feature objects with ranges. Slot time is 10 to 1000 here, and
        ' epoch time and slot number both top out at 3659, while the Atlas profiles allow up to
        ' 9999 and 32000.
        radio.TDMAsettings = New TDMAparameters
        radio.TDMAsettings.SlotTime = New Feature("SLOTTIME", "100", True, "TDMA Slot Time", 10, 1000)
        radio.TDMAsettings.SlotQuantity = New Feature("SLOTQTY", "1", True, "TDMA Slot Qty", 1, 99, "B22")
        radio.TDMAsettings.EpochTime = New Feature("TDMATIME", "10", False, "TDMA Epoch Time", 1, 3659)
        radio.TDMAsettings.SlotNumber = New Feature("SLOTNUM", "1", False, "My Slot Number", 1, 3659, "B23")
        radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
        radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

        radio.CommandIFBW = "ATBW"
        radio.IFprogrammable = False
        radio.CommandFreqList = "ATF"

        ' These reassign BusyChanLock and RemoteAccess with the same arguments used a few lines
        ' above, so only these later instances stay on the radio.
        radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")
        radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
        radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
        radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
        radio.ListenID = New HexSetting("ATLA", "0001", False, "Listen also to this ID", "C22")

        Dim feat As Feature = New Feature("ATCH", "0", False, "Hardware Flow Control")
        radio.Features.Add(feat)
        feat = New Feature("ATRV", "0", False, "Remote Access OTA")
        radio.Features.Add(feat)
        ' DATAMUTE carries the extra code C12 in this profile; the Atlas profiles build it without
        ' that argument.
        feat = New Feature("DATAMUTE", "0", False, "Do not transmit serial data", "C12")
        radio.Features.Add(feat)

        radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
        radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")
        radio.MaxPacketSize = New IntegerFeature("ATTT", 400, True, " Max Packet Size (Bytes)", 1, 2000)
        radio.GroupNumber = New IntegerFeature("ATGP", 0, True, "Group Number", 0, 255, "B9")


        radio.LEDmodes = New FeatureSetting("ATL", "0", False)
        radio.LEDmodes.Expert = False
        radio.LEDmodes.Add("0", "LEDs enabled")
        radio.LEDmodes.Add("1", "LEDs disabled")

        radio.SleepModes = New FeatureSetting("ATSM", "0", True)
        radio.SleepModes.Add("0", "Normal")
        radio.SleepModes.Add("1", "DTR")
        radio.SleepModes.Add("2", "RX OFF")

        Dim com As New SerialComPort()
        com.Descr = "Front panel serial port"
        com.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
        ' StopBits is built with True as its Boolean argument here, while every other profile
        ' passes False.
        com.StopBits = New IntegerFeature("ATNS", 1, True, "Num of Stop Bits", 1, 2)
        com.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
        com.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
        com.Echo = New Feature("ATE", "0", False, "Char Echo")

        com.Parity = New FeatureSetting()
        com.Parity.Command = "ATNB"
        com.Parity.Expert = False
        com.Parity.Add("0", "N")
        com.Parity.Add("1", "O")
        com.Parity.Add("2", "E")
        com.Parity.Add("3", "M")
        com.Parity.Add("4", "S")

        ''''''' IO Mode.. not sure what parameter this is
        com.IOmode = New FeatureSetting()
        com.IOmode.Command = "ATIO"
        com.IOmode.Expert = False
        com.IOmode.Add("0", "RS232")
        com.IOmode.Add("1", "Mimic")
        com.IOmode.Add("2", "RS485 Duplex")
        com.IOmode.Add("3", "RS485 Simplex")
        com.IOmode.Add("4", "RS422")

        com.CDOperation = New FeatureSetting()
        com.CDOperation.Command = "ATR1"
        com.CDOperation.Expert = True
        com.CDOperation.Add("0", "RF Carrier")
        com.CDOperation.Add("1", "Data Det.")
        com.CDOperation.Add("2", "Always On")

        com.BaudRate = New FeatureSetting()
        com.BaudRate.Expert = False
        com.BaudRate.Command = "ATBD"
        com.BaudRate.Add("0", "1200")
        com.BaudRate.Add("1", "2400")
        com.BaudRate.Add("2", "4800")
        com.BaudRate.Add("3", "9600")
        com.BaudRate.Add("4", "19200")
        com.BaudRate.Add("5", "38400")
        com.BaudRate.Add("6", "57600")
        com.BaudRate.Add("7", "115200")

        radio.ComPorts.Add(com)

        ' Unlike RV-M7, this table is built with the parameterless constructor and then has
        ' Command and Expert set. No default code is passed.
        radio.OTAbaud = New FeatureSetting()
        radio.OTAbaud.Expert = True
        radio.OTAbaud.Command = "ATR2"
        radio.OTAbaud.Add("0", "800 2L")
        radio.OTAbaud.Add("1", "1200 2L")
        radio.OTAbaud.Add("2", "2400 2L")
        radio.OTAbaud.Add("3", "4800 2L")
        radio.OTAbaud.Add("4", "8000 4L")
        radio.OTAbaud.Add("5", "9600 2L")
        radio.OTAbaud.Add("6", "19200 4L")
        radio.OTAbaud.Add("7", "5142 2L")
        radio.OTAbaud.Add("8", "9600 4L")
        radio.OTAbaud.Add("9", "2000 2L")
        radio.OTAbaud.Add("10", "14400 4L")

        ''' GPS settings
        radio.GPSfeatures = New GPSparamters()
        radio.GPSfeatures.GPSmodes = New FeatureSetting("GPS", "2", False)
        radio.GPSfeatures.GPSmodes.Expert = False
        radio.GPSfeatures.WPTprefix = New Feature("PREFIX", 0, False, "Waypoint Prefix")
        radio.GPSfeatures.NMEAout = New Feature("NMEAOUT", 1, False, "NMEA Message output enable")
        radio.GPSfeatures.NMEArate = New Feature("NMEARATE", 5, False, "NMEA Message output rate", 0, 99)
        ' The report and trigger settings share the Feature overload with min and max. The active
        ' report default of 10 lies in its 1 to 999 range.
        radio.GPSfeatures.TXrate = New Feature("TXRATE", 10, False, "Active Report Interval", 1, 999)
        radio.GPSfeatures.IDLErate = New Feature("IDLERATE", 0, False, "Idle Report Interval", 1, 999)
        radio.GPSfeatures.ProxTrigger = New Feature("PROX", 0, True, "Proximity Trigger Distance", 0, 999)
        radio.GPSfeatures.TrigDx = New Feature("TRIGDX", 0, True, "Movement Trigger Distance", 0, 999)
        radio.GPSfeatures.TrigSpeed = New Feature("TRIGSPEED", 0, True, "Speed Trigger", 0, 999)

        radio.GPSfeatures.GPSmodes.Add("1", "GPS Disabled.  MODEM only")
        radio.GPSfeatures.GPSmodes.Add("2", "RavTrack PC/Base")
        radio.GPSfeatures.GPSmodes.Add("3", "Radar")
        radio.GPSfeatures.GPSmodes.Add("4", "GPS Display")
        radio.GPSfeatures.GPSmodes.Add("5", "LX Receive Only")
        radio.GPSfeatures.GPSmodes.Add("11", "GPS and Data")
        radio.GPSfeatures.GPSmodes.Add("15", "Atlas SM")

        ' Input bits 0 to 2 are registered in this profile, all marked NOTUSED, while the Atlas
        ' profiles assign ACTIVELOW, ACTIVEHIGH and EXCEPTION to the same three bits.
        radio.GPSfeatures.AddInputBit(0, BITFUNCTION.NOTUSED)
        radio.GPSfeatures.AddInputBit(1, BITFUNCTION.NOTUSED)
        radio.GPSfeatures.AddInputBit(2, BITFUNCTION.NOTUSED)

        ' Each Add gives an explicit bit position, an initial state and a sentence label. Because
        ' the position is passed in, the order of the Add calls does not decide the bit, which is
        ' why PRAVE at bit 7 can be added third. Bits 2, 9 and 10 are not used, and only GLL
        ' starts True.
        radio.GPSfeatures.NMEAmask = New BinMaskedSetting("NMEAMASK", 0, False, "B20")
        radio.GPSfeatures.NMEAmask.Add(0, False, "GGA")
        radio.GPSfeatures.NMEAmask.Add(1, True, "GLL")
        radio.GPSfeatures.NMEAmask.Add(7, False, "PRAVE")
        radio.GPSfeatures.NMEAmask.Add(3, False, "VTG")
        radio.GPSfeatures.NMEAmask.Add(4, False, "GSV")
        radio.GPSfeatures.NMEAmask.Add(5, False, "ZDA")
        radio.GPSfeatures.NMEAmask.Add(6, False, "HPR")
        radio.GPSfeatures.NMEAmask.Add(8, False, "RMC")
        radio.GPSfeatures.NMEAmask.Add(11, False, "PTNL")

        '''''''' Channels

        Dim freq As Frequency
        ' This profile lists five channels, all at 150.1 with UNKNOWN bandwidth, numbered 1 to 5.
        Dim rx As Double = 150.1
        Dim tx As Double = 150.1
        Dim bw As Frequency.BANDWIDTHTYPES = Frequency.BANDWIDTHTYPES.UNKNOWN
        Dim num As Integer = 1
        freq = New Frequency(rx, tx, bw, num)
        radio.Channels.Add(freq)

        rx = 150.1
        tx = 150.1
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        num = 2
        freq = New Frequency(rx, tx, bw, num)
        radio.Channels.Add(freq)

        rx = 150.1
        tx = 150.1
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        num = 3
        freq = New Frequency(rx, tx, bw, num)
        radio.Channels.Add(freq)

        rx = 150.1
        tx = 150.1
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        num = 4
        freq = New Frequency(rx, tx, bw, num)
        radio.Channels.Add(freq)

        rx = 150.1
        tx = 150.1
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        num = 5
        freq = New Frequency(rx, tx, bw, num)
        radio.Channels.Add(freq)

        radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)

        '''' Repeater Setup 
        radio.Repeater = New RepeaterSetting("ATX", False)
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")


        radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")

        ''''' Repeater settings for multihop
        radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
        radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

    End Sub
    ''' <summary>
    ''' Builds the RV-M8 profile, which matches RV-M7 apart from the model string, the missing
    ''' FirmwareFile assignment, and an IOmode list holding a single Serial option.
    ''' </summary>
    Friend Sub ModelM8(ByRef radio As TornetoModel)
        ' Any exception raised while filling the profile ends the routine here and is not
        ' rethrown. Fields assigned before the failure keep their new values, and the caller
        ' receives no indication that the profile is incomplete.
        Try

            radio.ModelNumber = New FeatureSetting("MODEL", "RV-M8", False)
            radio.SerialNumber = New FeatureSetting("ATSL", "", False)
            radio.Description = "Data Radio Modem"
            radio.Comments = ""
            radio.OTAbaud = New FeatureSetting()
            radio.Channels = New List(Of Frequency)
            radio.ComPorts = New List(Of SerialComPort)
            radio.Features = New List(Of Feature)
            radio.LEDmodes = New FeatureSetting
            radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
            radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)
            radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
            radio.BootLoader = BOOTLOADERS.BOOT_2012
            radio.MinBootRev = "D40"


            ''''''' NO GPS
            '' Create setting objects
            radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
            radio.CommandIFBW = "ATBW"
            radio.IFprogrammable = False
            radio.CommandFreqList = "ATF"

            radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
            radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")
            radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
            radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
            radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
            radio.ListenID = New HexSetting("ATLA", "0001", False, "Listen also to this ID", "C22")

            radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout")

            Dim com As New SerialComPort()
            com.Descr = "Front panel serial port"
            com.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
            com.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
            com.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
            com.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
            com.Echo = New Feature("ATE", "0", False, "Char Echo")
            com.CTSthreshold = New IntegerFeature("ATJF", 3800, True, "CTS Treshold", "B25")
            ''' IO mode.. not sure what param this is ''''''''''
            com.IOmode = New FeatureSetting()
            com.IOmode.Command = "ATIO"
            com.IOmode.Expert = False
            ' Only code 0 is offered for ATIO on this model, labelled Serial instead of RS232.
            com.IOmode.Add("0", "Serial")

            com.Parity = New FeatureSetting()
            com.Parity.Command = "ATNB"
            com.Parity.Expert = False
            com.Parity.Add("0", "N")
            com.Parity.Add("1", "O")
            com.Parity.Add("2", "E")
            com.Parity.Add("3", "M")
            com.Parity.Add("4", "S")

            com.CDOperation = New FeatureSetting()
            com.CDOperation.Command = "ATR1"
            com.CDOperation.Expert = True
            com.CDOperation.Add("0", "RF Carrier")
            com.CDOperation.Add("1", "Data Det.")
            com.CDOperation.Add("2", "Always On")

            com.BaudRate = New FeatureSetting()
            com.BaudRate.Expert = False
            com.BaudRate.Command = "ATBD"
            com.BaudRate.Add("0", "1200")
            com.BaudRate.Add("1", "2400")
            com.BaudRate.Add("2", "4800")
            com.BaudRate.Add("3", "9600")
            com.BaudRate.Add("4", "19200")
            com.BaudRate.Add("5", "38400")
            com.BaudRate.Add("6", "57600")
            com.BaudRate.Add("7", "115200")

            radio.ComPorts.Add(com)

            Dim feat As New Feature("ATBC", "0", False, "Busy Channel Lockout")
            radio.Features.Add(feat)
            feat = New Feature("ATCH", "0", False, "Hardware Flow Control")
            radio.Features.Add(feat)
            feat = New Feature("ATRV", "0", True, "Remote Access OTA")
            radio.Features.Add(feat)
            feat = New Feature("ATCT", "60000", False, "Command Mode Time Out")
            radio.Features.Add(feat)

            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            radio.MaxPacketSize = New IntegerFeature("ATTT", 400, True, " Max Packet Size (Bytes)", 1, 2000)
            radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")
            radio.GroupNumber = New IntegerFeature("ATGP", 0, True, "Group Number", 0, 255, "B9")

            radio.LEDmodes = New FeatureSetting("ATL", "0", False)
            radio.LEDmodes.Expert = False
            radio.LEDmodes.Add("0", "LEDs enabled")
            radio.LEDmodes.Add("1", "LEDs disabled")

            radio.SleepModes = New FeatureSetting("ATSM", "0", True)
            radio.SleepModes.Add("0", "Normal")
            radio.SleepModes.Add("1", "DTR")
            radio.SleepModes.Add("2", "RX OFF")

            ' The default code 5 selects 9600 2L, the same default as RV-M7.
            radio.OTAbaud = New FeatureSetting("ATR2", "5", True)
            radio.OTAbaud.Add("0", "800 2L")
            radio.OTAbaud.Add("1", "1200 2L")
            radio.OTAbaud.Add("2", "2400 2L")
            radio.OTAbaud.Add("3", "4800 2L")
            radio.OTAbaud.Add("4", "8000 4L")
            radio.OTAbaud.Add("5", "9600 2L")
            radio.OTAbaud.Add("6", "19200 4L")
            radio.OTAbaud.Add("7", "5142 2L")
            radio.OTAbaud.Add("8", "9600 4L")
            radio.OTAbaud.Add("9", "2000 2L")
            radio.OTAbaud.Add("10", "14400 4L")

            '' Create channel list
            Dim freq As Frequency
            Dim rx As Double = 150.1
            Dim tx As Double = 150.1
            Dim bw As Frequency.BANDWIDTHTYPES = Frequency.BANDWIDTHTYPES.UNKNOWN
            Dim num As Integer = 1
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            tx = 150.2
            rx = 150.2
            bw = Frequency.BANDWIDTHTYPES.UNKNOWN
            num = 2
            freq = New Frequency(tx, rx, bw, num)
            radio.Channels.Add(freq)

            'frequency 3
            tx = 150.3
            rx = 150.5
            bw = Frequency.BANDWIDTHTYPES.UNKNOWN
            num = 3
            freq = New Frequency(tx, rx, bw, num)
            radio.Channels.Add(freq)

            'frequency 4
            tx = 150.4
            rx = 152.2
            bw = Frequency.BANDWIDTHTYPES.UNKNOWN
            num = 4
            freq = New Frequency(tx, rx, bw, num)
            radio.Channels.Add(freq)

            'frequency 5
            tx = 150.5
            rx = 153.2
            bw = Frequency.BANDWIDTHTYPES.UNKNOWN
            num = 5
            freq = New Frequency(tx, rx, bw, num)
            radio.Channels.Add(freq)

            'frequency 6
            tx = 150.6
            rx = 154.2
            bw = Frequency.BANDWIDTHTYPES.NARROW
            num = 6
            freq = New Frequency(tx, rx, bw, num)
            radio.Channels.Add(freq)

            '''''''' Repeater 
            radio.Repeater = New RepeaterSetting("ATX", False)
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")


            radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")

            ''''' Repeater settings for multihop
            radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
            radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

        Catch x As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Builds the Atlas SM personal locator profile. Compared with GX it adds PersonalLocFeatures
    ''' with a man-down timer, wider TDMA ranges, a programmable IF, ATEN crypto with a third
    ''' option, TDMA-response sleep mode, an ATBD default, default GPS mode 15, and six channels
    ''' starting at 148.35 MHz wide. MaxPacketSize, GroupNumber and FirmwareFile are not assigned.
    ''' Like M8, it runs inside a Try with an empty Catch.
    ''' </summary>
    Friend Sub ModelSM(ByRef radio As TornetoModel)
        Try
            radio.Description = "Atlas SM Personal Locator"

            radio.SerialNumber = New FeatureSetting("ATSL", "", False)
            radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7-SM", False)
            radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
            radio.Comments = ""
            radio.BootLoader = BOOTLOADERS.BOOT_2012
            radio.MinBootRev = "D40"
            radio.Repeater = New RepeaterSetting()
            radio.Channels = New List(Of Frequency)
            radio.ComPorts = New List(Of SerialComPort)
            radio.Features = New List(Of Feature)
            radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
            radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)
            radio.OTAbaud = New FeatureSetting()


            ' ManDownTime defaults to 0 within a 0 to 9999 range and is attached after the
            ' PersonalLocator is built with 15.
            radio.PersonalLocFeatures = New PersonalLocator(15)
            radio.PersonalLocFeatures.ManDownTime = New IntegerFeature("MANDOWN", 0, False, "Mand Down Time", 0, 9999)

            Dim feat As Feature = New Feature("ATCH", "0", False, "Hardware Flow Control")
            radio.Features.Add(feat)
            feat = New Feature("ATRV", "0", False, "Remote Access OTA")
            radio.Features.Add(feat)
            feat = New Feature("DATAMUTE", "0", False, "Do not transmit serial data")
            radio.Features.Add(feat)

            ' RFpowerSetting is assigned again with identical arguments further down, and that
            ' second instance is the one kept.
            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout", 100, 120000)

            radio.TDMAsettings = New TDMAparameters
            radio.TDMAsettings.SlotTime = New Feature("SLOTTIME", "100", True, "TDMA Slot Time", 10, 9999)
            radio.TDMAsettings.SlotQuantity = New Feature("SLOTQTY", "1", True, "TDMA Slot Qty", 1, 9999)
            radio.TDMAsettings.EpochTime = New Feature("TDMATIME", "10", True, "TDMA Epoch Time", 1, 9999)
            ' The slot number may run to 32000 here, against 3659 in the GX profile. It keeps the
            ' B23 code used there.
            radio.TDMAsettings.SlotNumber = New Feature("SLOTNUM", "1", False, "TDMA Slot Number", 1, 32000, "B23")

            radio.CommandIFBW = "ATBW"
            radio.IFprogrammable = True

            radio.CommandFreqList = "ATF"
            radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
            radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
            radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
            radio.ListenID = New HexSetting("ATLA", "0001", False, "Listen also to this ID", "C22")

            radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
            radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")

            ' This replaces the RF power object created earlier in this routine with an identical
            ' new one.
            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")

            radio.LEDmodes = New FeatureSetting()
            radio.LEDmodes.Command = "ATL"
            radio.LEDmodes.Expert = False
            radio.LEDmodes.Add("0", "LEDs enabled")
            radio.LEDmodes.Add("1", "LEDs disabled")
            ' The LED codes are 0, 1 and 4. The gap means code 4 must be sent as is, not derived
            ' from the option's position in the list.
            radio.LEDmodes.Add("4", "ALert Only")

            ' The default code 1 selects AES. Code 2, SCR, is offered only by the three Atlas
            ' profiles.
            radio.Crypto = New FeatureSetting("ATEN", 1, True)
            radio.Crypto.MinValue = 3
            radio.Crypto.MaxValue = 16
            radio.Crypto.Add("0", "OFF")
            radio.Crypto.Add("1", "AES")
            radio.Crypto.Add("2", "SCR")

            radio.SleepModes = New FeatureSetting("ATSM", "0", True)
            radio.SleepModes.Add("0", "Normal")
            ' Only codes 0 and 5 exist here, so a value of 1 or 2 valid on RV-M7 has no matching
            ' entry for this model.
            radio.SleepModes.Add("5", "TDMA Response")

            radio.OTAbaud = New FeatureSetting()
            radio.OTAbaud.Expert = True
            radio.OTAbaud.Command = "ATR2"
            radio.OTAbaud.Add("0", "800 2L")
            radio.OTAbaud.Add("1", "1200 2L")
            radio.OTAbaud.Add("2", "2400 2L")
            radio.OTAbaud.Add("3", "4800 2L")
            radio.OTAbaud.Add("4", "8000 4L")
            radio.OTAbaud.Add("5", "9600 2L")
            radio.OTAbaud.Add("6", "19200 4L")
            radio.OTAbaud.Add("7", "5142 2L")
            radio.OTAbaud.Add("8", "9600 4L")
            radio.OTAbaud.Add("9", "2000 2L")
            radio.OTAbaud.Add("10", "14400 4L")

            Dim com As New SerialComPort()
            ' CTSthreshold is explicitly Nothing for this model, so code reading com.CTSthreshold
            ' must test for Nothing before using it.
            com.CTSthreshold = Nothing
            com.Descr = "Front panel serial port"
            com.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
            com.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
            com.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
            com.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
            com.Echo = New Feature("ATE", "0", False, "Char Echo")

            com.IOmode = New FeatureSetting()
            com.IOmode.Command = "ATIO"
            com.IOmode.Expert = False
            com.IOmode.Add("0", "RS232")

            com.Parity = New FeatureSetting()
            com.Parity.Command = "ATNB"
            com.Parity.Expert = False
            com.Parity.Add("0", "N")
            com.Parity.Add("1", "O")
            com.Parity.Add("2", "E")
            com.Parity.Add("3", "M")
            com.Parity.Add("4", "S")

            com.CDOperation = New FeatureSetting()
            com.CDOperation.Command = "ATR1"
            com.CDOperation.Expert = True
            com.CDOperation.Add("0", "RF Carrier")
            com.CDOperation.Add("1", "Data Det.")
            com.CDOperation.Add("2", "Always On")

            ' The default code 5 corresponds to 38400 in the table that follows.
            com.BaudRate = New FeatureSetting("ATBD", "5", False)
            com.BaudRate.Add("0", "1200")
            com.BaudRate.Add("1", "2400")
            com.BaudRate.Add("2", "4800")
            com.BaudRate.Add("3", "9600")
            com.BaudRate.Add("4", "19200")
            com.BaudRate.Add("5", "38400")
            com.BaudRate.Add("6", "57600")
            com.BaudRate.Add("7", "115200")

            radio.ComPorts.Add(com)

            Dim baud202 As New BaudRateType

            radio.GPSfeatures = New GPSparamters()
            ' The default GPS mode 15 matches the Atlas SM entry. The disabled mode here is code 0
            ' rather than GX's code 1.
            radio.GPSfeatures.GPSmodes = New FeatureSetting("GPS", "15", False)
            radio.GPSfeatures.GPSmodes.Expert = False
            radio.GPSfeatures.WPTprefix = New Feature("PREFIX", 0, False, "Waypoint Prefix")
            radio.GPSfeatures.NMEAout = New Feature("NMEAOUT", 1, False, "NMEA Message output enable")
            radio.GPSfeatures.NMEArate = New Feature("NMEARATE", 5, False, "NMEA Message output rate", 0, 99)


            ' The mask uses the C0 code instead of GX's B20 but lists the same nine sentences at
            ' the same bit positions.
            radio.GPSfeatures.NMEAmask = New BinMaskedSetting("NMEAMASK", 0, False, "C0")
            radio.GPSfeatures.NMEAmask.Add(0, False, "GGA")
            radio.GPSfeatures.NMEAmask.Add(1, True, "GLL")
            radio.GPSfeatures.NMEAmask.Add(7, False, "PRAVE")
            radio.GPSfeatures.NMEAmask.Add(3, False, "VTG")
            radio.GPSfeatures.NMEAmask.Add(4, False, "GSV")
            radio.GPSfeatures.NMEAmask.Add(5, False, "ZDA")
            radio.GPSfeatures.NMEAmask.Add(6, False, "HPR")
            radio.GPSfeatures.NMEAmask.Add(8, False, "RMC")
            radio.GPSfeatures.NMEAmask.Add(11, False, "PTNL")


            ' The report interval and movement trigger allow up to 9999 here, against 999 in GX.
            ' Proximity and speed triggers keep 999.
            radio.GPSfeatures.TXrate = New Feature("TXRATE", 10, False, "Active Report Interval", 1, 9999)
            radio.GPSfeatures.IDLErate = New Feature("IDLERATE", 0, False, "Idle Report Interval", 1, 9999)
            radio.GPSfeatures.ProxTrigger = New Feature("PROX", 0, True, "Proximity Trigger Distance", 0, 999)
            radio.GPSfeatures.TrigDx = New Feature("TRIGDX", 0, True, "Movement Trigger Distance", 0, 9999)
            radio.GPSfeatures.TrigSpeed = New Feature("TRIGSPEED", 0, True, "Speed Trigger", 0, 999)

            radio.GPSfeatures.GPSmodes.Add("0", "GPS Disabled.  MODEM only")
            radio.GPSfeatures.GPSmodes.Add("2", "RavTrack PC/Base")
            radio.GPSfeatures.GPSmodes.Add("3", "Radar")
            radio.GPSfeatures.GPSmodes.Add("4", "GPS Display")
            radio.GPSfeatures.GPSmodes.Add("5", "LX Receive Only")
            radio.GPSfeatures.GPSmodes.Add("11", "GPS and Data")
            radio.GPSfeatures.GPSmodes.Add("15", "Atlas SM")

            ' The three input bits each get a different function, unlike GX where all three are
            ' NOTUSED.
            radio.GPSfeatures.AddInputBit(0, BITFUNCTION.ACTIVELOW)
            radio.GPSfeatures.AddInputBit(1, BITFUNCTION.ACTIVEHIGH)
            radio.GPSfeatures.AddInputBit(2, BITFUNCTION.EXCEPTION)


            '' Create channel list
            Dim freq As Frequency
            ' Channel 1 is 148.35 with WIDE bandwidth, channel 2 is UNKNOWN, and channels 3 to 6
            ' are NARROW. Receive and transmit are equal on every channel, so each channel is
            ' simplex.
            Dim rx As Double = 148.35
            Dim tx As Double = 148.35
            Dim bw As Frequency.BANDWIDTHTYPES = Frequency.BANDWIDTHTYPES.WIDE
            Dim num As Integer = 1
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            rx = 150.1
            tx = 150.1
            bw = Frequency.BANDWIDTHTYPES.UNKNOWN
            num = 2
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            rx = 150.3
            tx = 150.3
            bw = Frequency.BANDWIDTHTYPES.NARROW
            num = 3
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            rx = 150.4
            tx = 150.4
            bw = Frequency.BANDWIDTHTYPES.NARROW
            num = 4
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            rx = 150.5
            tx = 150.5
            bw = Frequency.BANDWIDTHTYPES.NARROW
            num = 5
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            'frequency 6
            rx = 150.6
            tx = 150.6
            bw = Frequency.BANDWIDTHTYPES.NARROW
            num = 6
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)

            '''''''' Repeater 
            radio.Repeater = New RepeaterSetting("ATX", False)
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")


            radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")

            ''''' Repeater settings for multihop
            radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
            radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

        Catch x As Exception

        End Try
    End Sub


    '' Atlas PL
    Friend Sub ModelPL(ByRef radio As TornetoModel)
        ' Builds the Atlas PL profile, identical to SM except for the model string, the
        ' description, a four-sentence NMEA mask, and a serial port whose CTSthreshold is never
        ' assigned. The Try with an empty Catch behaves as in ModelM8.
        Try
            radio.Description = "Atlas PL Personal Locator"

            radio.SerialNumber = New FeatureSetting("ATSL", "", False)
            radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7-PL", False)
            radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
            radio.Comments = ""
            radio.BootLoader = BOOTLOADERS.BOOT_2012
            radio.MinBootRev = "D40"
            radio.Repeater = New RepeaterSetting()
            radio.Channels = New List(Of Frequency)
            radio.ComPorts = New List(Of SerialComPort)
            radio.Features = New List(Of Feature)
            radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
            radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)
            radio.OTAbaud = New FeatureSetting()


            ' The personal-locator block is the same as SM's: the object is built with 15 and has
            ' a 0 to 9999 man-down timer.
            radio.PersonalLocFeatures = New PersonalLocator(15)
            radio.PersonalLocFeatures.ManDownTime = New IntegerFeature("MANDOWN", 0, False, "Mand Down Time", 0, 9999)

            Dim feat As Feature = New Feature("ATCH", "0", False, "Hardware Flow Control")
            radio.Features.Add(feat)
            feat = New Feature("ATRV", "0", False, "Remote Access OTA")
            radio.Features.Add(feat)
            feat = New Feature("DATAMUTE", "0", False, "Do not transmit serial data")
            radio.Features.Add(feat)

            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout", 100, 120000)

            radio.TDMAsettings = New TDMAparameters
            radio.TDMAsettings.SlotTime = New Feature("SLOTTIME", "100", True, "TDMA Slot Time", 10, 9999)
            radio.TDMAsettings.SlotQuantity = New Feature("SLOTQTY", "1", True, "TDMA Slot Qty", 1, 9999)
            radio.TDMAsettings.EpochTime = New Feature("TDMATIME", "10", True, "TDMA Epoch Time", 1, 9999)
            radio.TDMAsettings.SlotNumber = New Feature("SLOTNUM", "1", False, "TDMA Slot Number", 1, 32000, "B23")

            radio.CommandIFBW = "ATBW"
            radio.IFprogrammable = True

            radio.CommandFreqList = "ATF"
            radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
            radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
            radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
            radio.ListenID = New HexSetting("ATLA", "0001", False, "Listen also to this ID", "C22")

            radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
            radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")

            ' As in SM, this second RF power assignment replaces the one made a few lines above.
            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")

            radio.LEDmodes = New FeatureSetting()
            radio.LEDmodes.Command = "ATL"
            radio.LEDmodes.Expert = False
            radio.LEDmodes.Add("0", "LEDs enabled")
            radio.LEDmodes.Add("1", "LEDs disabled")
            radio.LEDmodes.Add("4", "ALert Only")

            radio.Crypto = New FeatureSetting("ATEN", 1, True)
            radio.Crypto.MinValue = 3
            radio.Crypto.MaxValue = 16
            radio.Crypto.Add("0", "OFF")
            radio.Crypto.Add("1", "AES")
            radio.Crypto.Add("2", "SCR")

            radio.SleepModes = New FeatureSetting("ATSM", "0", True)
            radio.SleepModes.Add("0", "Normal")
            radio.SleepModes.Add("5", "TDMA Response")

            radio.OTAbaud = New FeatureSetting()
            radio.OTAbaud.Expert = True
            radio.OTAbaud.Command = "ATR2"
            radio.OTAbaud.Add("0", "800 2L")
            radio.OTAbaud.Add("1", "1200 2L")
            radio.OTAbaud.Add("2", "2400 2L")
            radio.OTAbaud.Add("3", "4800 2L")
            radio.OTAbaud.Add("4", "8000 4L")
            radio.OTAbaud.Add("5", "9600 2L")
            radio.OTAbaud.Add("6", "19200 4L")
            radio.OTAbaud.Add("7", "5142 2L")
            radio.OTAbaud.Add("8", "9600 4L")
            radio.OTAbaud.Add("9", "2000 2L")
            radio.OTAbaud.Add("10", "14400 4L")

            ' Unlike SM, CTSthreshold is left at whatever a new SerialComPort gives it rather than
            ' being set to Nothing.
            Dim com As New SerialComPort()
            com.Descr = "Front panel serial port"
            com.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
            com.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
            com.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
            com.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
            com.Echo = New Feature("ATE", "0", False, "Char Echo")

            com.IOmode = New FeatureSetting()
            com.IOmode.Command = "ATIO"
            com.IOmode.Expert = False
            com.IOmode.Add("0", "RS232")

            com.Parity = New FeatureSetting()
            com.Parity.Command = "ATNB"
            com.Parity.Expert = False
            com.Parity.Add("0", "N")
            com.Parity.Add("1", "O")
            com.Parity.Add("2", "E")
            com.Parity.Add("3", "M")
            com.Parity.Add("4", "S")

            com.CDOperation = New FeatureSetting()
            com.CDOperation.Command = "ATR1"
            com.CDOperation.Expert = True
            com.CDOperation.Add("0", "RF Carrier")
            com.CDOperation.Add("1", "Data Det.")
            com.CDOperation.Add("2", "Always On")

            com.BaudRate = New FeatureSetting("ATBD", "5", False)
            com.BaudRate.Add("0", "1200")
            com.BaudRate.Add("1", "2400")
            com.BaudRate.Add("2", "4800")
            com.BaudRate.Add("3", "9600")
            com.BaudRate.Add("4", "19200")
            com.BaudRate.Add("5", "38400")
            com.BaudRate.Add("6", "57600")
            com.BaudRate.Add("7", "115200")

            radio.ComPorts.Add(com)

            Dim baud202 As New BaudRateType

            radio.GPSfeatures = New GPSparamters()
            ' The default mode 15 matches the entry labelled Atlas SM, which this profile shares
            ' with SM and PT.
            radio.GPSfeatures.GPSmodes = New FeatureSetting("GPS", "15", False)
            radio.GPSfeatures.GPSmodes.Expert = False
            radio.GPSfeatures.WPTprefix = New Feature("PREFIX", 0, False, "Waypoint Prefix")
            radio.GPSfeatures.NMEAout = New Feature("NMEAOUT", 1, False, "NMEA Message output enable")
            radio.GPSfeatures.NMEArate = New Feature("NMEARATE", 5, False, "NMEA Message output rate", 0, 99)


            ' Only GGA, GLL, PRAVE and RMC are offered here, at bits 0, 1, 7 and 8. GLL is again
            ' the only sentence starting True.
            radio.GPSfeatures.NMEAmask = New BinMaskedSetting("NMEAMASK", 0, False, "C0")
            radio.GPSfeatures.NMEAmask.Add(0, False, "GGA")
            radio.GPSfeatures.NMEAmask.Add(1, True, "GLL")
            radio.GPSfeatures.NMEAmask.Add(7, False, "PRAVE")
            radio.GPSfeatures.NMEAmask.Add(8, False, "RMC")

            radio.GPSfeatures.TXrate = New Feature("TXRATE", 10, False, "Active Report Interval", 1, 9999)
            radio.GPSfeatures.IDLErate = New Feature("IDLERATE", 0, False, "Idle Report Interval", 1, 9999)
            radio.GPSfeatures.ProxTrigger = New Feature("PROX", 0, True, "Proximity Trigger Distance", 0, 999)
            radio.GPSfeatures.TrigDx = New Feature("TRIGDX", 0, True, "Movement Trigger Distance", 0, 9999)
            radio.GPSfeatures.TrigSpeed = New Feature("TRIGSPEED", 0, True, "Speed Trigger", 0, 999)

            radio.GPSfeatures.GPSmodes.Add("0", "GPS Disabled.  MODEM only")
            radio.GPSfeatures.GPSmodes.Add("2", "RavTrack PC/Base")
            radio.GPSfeatures.GPSmodes.Add("3", "Radar")
            radio.GPSfeatures.GPSmodes.Add("4", "GPS Display")
            radio.GPSfeatures.GPSmodes.Add("5", "LX Receive Only")
            radio.GPSfeatures.GPSmodes.Add("11", "GPS and Data")
            radio.GPSfeatures.GPSmodes.Add("15", "Atlas SM")

            radio.GPSfeatures.AddInputBit(0, BITFUNCTION.ACTIVELOW)
            radio.GPSfeatures.AddInputBit(1, BITFUNCTION.ACTIVEHIGH)
            radio.GPSfeatures.AddInputBit(2, BITFUNCTION.EXCEPTION)


            '' Create channel list
            Dim freq As Frequency
            ' The channel layout is identical to SM: six simplex channels with channel 1 at 148.35
            ' WIDE.
            Dim rx As Double = 148.35
            Dim tx As Double = 148.35
            Dim bw As Frequency.BANDWIDTHTYPES = Frequency.BANDWIDTHTYPES.WIDE
            Dim num As Integer = 1
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            rx = 150.1
            tx = 150.1
            bw = Frequency.BANDWIDTHTYPES.UNKNOWN
            num = 2
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            rx = 150.3
            tx = 150.3
            bw = Frequency.BANDWIDTHTYPES.NARROW
            num = 3
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            rx = 150.4
            tx = 150.4
            bw = Frequency.BANDWIDTHTYPES.NARROW
            num = 4
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            rx = 150.5
            tx = 150.5
            bw = Frequency.BANDWIDTHTYPES.NARROW
            num = 5
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            'frequency 6
            rx = 150.6
            tx = 150.6
            bw = Frequency.BANDWIDTHTYPES.NARROW
            num = 6
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)

            '''''''' Repeater 
            radio.Repeater = New RepeaterSetting("ATX", False)
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")


            radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")

            ''''' Repeater settings for multihop
            radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
            radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

        Catch x As Exception

        End Try
    End Sub


    '' Atlas PT
    Friend Sub ModelPT(ByRef radio As TornetoModel)
        ' Builds the Atlas PT profile. Every setting matches ModelPL except the model string and
        ' the description, so a change to shared settings has to be made in both routines.
        ' Exceptions are swallowed by the empty Catch as in the other Atlas profiles.
        Try
            radio.Description = "Atlas PT Personal Locator"

            radio.SerialNumber = New FeatureSetting("ATSL", "", False)
            radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7-PT", False)
            radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
            radio.Comments = ""
            radio.BootLoader = BOOTLOADERS.BOOT_2012
            radio.MinBootRev = "D40"
            radio.Repeater = New RepeaterSetting()
            radio.Channels = New List(Of Frequency)
            radio.ComPorts = New List(Of SerialComPort)
            radio.Features = New List(Of Feature)
            radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
            radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)
            radio.OTAbaud = New FeatureSetting()


            ' The PersonalLocator construction and man-down range repeat the SM and PL values.
            radio.PersonalLocFeatures = New PersonalLocator(15)
            radio.PersonalLocFeatures.ManDownTime = New IntegerFeature("MANDOWN", 0, False, "Mand Down Time", 0, 9999)

            Dim feat As Feature = New Feature("ATCH", "0", False, "Hardware Flow Control")
            radio.Features.Add(feat)
            feat = New Feature("ATRV", "0", False, "Remote Access OTA")
            radio.Features.Add(feat)
            feat = New Feature("DATAMUTE", "0", False, "Do not transmit serial data")
            radio.Features.Add(feat)

            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout", 100, 120000)

            radio.TDMAsettings = New TDMAparameters
            radio.TDMAsettings.SlotTime = New Feature("SLOTTIME", "100", True, "TDMA Slot Time", 10, 9999)
            radio.TDMAsettings.SlotQuantity = New Feature("SLOTQTY", "1", True, "TDMA Slot Qty", 1, 9999)
            radio.TDMAsettings.EpochTime = New Feature("TDMATIME", "10", True, "TDMA Epoch Time", 1, 9999)
            radio.TDMAsettings.SlotNumber = New Feature("SLOTNUM", "1", False, "TDMA Slot Number", 1, 32000, "B23")

            radio.CommandIFBW = "ATBW"
            radio.IFprogrammable = True

            radio.CommandFreqList = "ATF"
            radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
            radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
            radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
            radio.ListenID = New HexSetting("ATLA", "0001", False, "Listen also to this ID", "C22")

            radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
            radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")

            ' This repeats the earlier RF power assignment, and the later object is the one left
            ' on the radio.
            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")

            radio.LEDmodes = New FeatureSetting()
            radio.LEDmodes.Command = "ATL"
            radio.LEDmodes.Expert = False
            radio.LEDmodes.Add("0", "LEDs enabled")
            radio.LEDmodes.Add("1", "LEDs disabled")
            radio.LEDmodes.Add("4", "ALert Only")

            ' The crypto options and the 3 to 16 bounds are the same as in SM and PL.
            radio.Crypto = New FeatureSetting("ATEN", 1, True)
            radio.Crypto.MinValue = 3
            radio.Crypto.MaxValue = 16
            radio.Crypto.Add("0", "OFF")
            radio.Crypto.Add("1", "AES")
            radio.Crypto.Add("2", "SCR")

            radio.SleepModes = New FeatureSetting("ATSM", "0", True)
            radio.SleepModes.Add("0", "Normal")
            radio.SleepModes.Add("5", "TDMA Response")

            radio.OTAbaud = New FeatureSetting()
            radio.OTAbaud.Expert = True
            radio.OTAbaud.Command = "ATR2"
            radio.OTAbaud.Add("0", "800 2L")
            radio.OTAbaud.Add("1", "1200 2L")
            radio.OTAbaud.Add("2", "2400 2L")
            radio.OTAbaud.Add("3", "4800 2L")
            radio.OTAbaud.Add("4", "8000 4L")
            radio.OTAbaud.Add("5", "9600 2L")
            radio.OTAbaud.Add("6", "19200 4L")
            radio.OTAbaud.Add("7", "5142 2L")
            radio.OTAbaud.Add("8", "9600 4L")
            radio.OTAbaud.Add("9", "2000 2L")
            radio.OTAbaud.Add("10", "14400 4L")

            ' As in PL, CTSthreshold is not assigned on this port.
            Dim com As New SerialComPort()
            com.Descr = "Front panel serial port"
            com.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
            com.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
            com.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
            com.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
            com.Echo = New Feature("ATE", "0", False, "Char Echo")

            com.IOmode = New FeatureSetting()
            com.IOmode.Command = "ATIO"
            com.IOmode.Expert = False
            com.IOmode.Add("0", "RS232")

            com.Parity = New FeatureSetting()
            com.Parity.Command = "ATNB"
            com.Parity.Expert = False
            com.Parity.Add("0", "N")
            com.Parity.Add("1", "O")
            com.Parity.Add("2", "E")
            com.Parity.Add("3", "M")
            com.Parity.Add("4", "S")

            com.CDOperation = New FeatureSetting()
            com.CDOperation.Command = "ATR1"
            com.CDOperation.Expert = True
            com.CDOperation.Add("0", "RF Carrier")
            com.CDOperation.Add("1", "Data Det.")
            com.CDOperation.Add("2", "Always On")

            com.BaudRate = New FeatureSetting("ATBD", "5", False)
            com.BaudRate.Add("0", "1200")
            com.BaudRate.Add("1", "2400")
            com.BaudRate.Add("2", "4800")
            com.BaudRate.Add("3", "9600")
            com.BaudRate.Add("4", "19200")
            com.BaudRate.Add("5", "38400")
            com.BaudRate.Add("6", "57600")
            com.BaudRate.Add("7", "115200")

            radio.ComPorts.Add(com)

            Dim baud202 As New BaudRateType

            radio.GPSfeatures = New GPSparamters()
            radio.GPSfeatures.GPSmodes = New FeatureSetting("GPS", "15", False)
            radio.GPSfeatures.GPSmodes.Expert = False
            radio.GPSfeatures.WPTprefix = New Feature("PREFIX", 0, False, "Waypoint Prefix")
            radio.GPSfeatures.NMEAout = New Feature("NMEAOUT", 1, False, "NMEA Message output enable")
            radio.GPSfeatures.NMEArate = New Feature("NMEARATE", 5, False, "NMEA Message output rate", 0, 99)


            ' The mask holds the same four sentences as PL.
            radio.GPSfeatures.NMEAmask = New BinMaskedSetting("NMEAMASK", 0, False, "C0")
            radio.GPSfeatures.NMEAmask.Add(0, False, "GGA")
            radio.GPSfeatures.NMEAmask.Add(1, True, "GLL")
            radio.GPSfeatures.NMEAmask.Add(7, False, "PRAVE")
            radio.GPSfeatures.NMEAmask.Add(8, False, "RMC")

            radio.GPSfeatures.TXrate = New Feature("TXRATE", 10, False, "Active Report Interval", 1, 9999)
            radio.GPSfeatures.IDLErate = New Feature("IDLERATE", 0, False, "Idle Report Interval", 1, 9999)
            radio.GPSfeatures.ProxTrigger = New Feature("PROX", 0, True, "Proximity Trigger Distance", 0, 999)
            radio.GPSfeatures.TrigDx = New Feature("TRIGDX", 0, True, "Movement Trigger Distance", 0, 9999)
            radio.GPSfeatures.TrigSpeed = New Feature("TRIGSPEED", 0, True, "Speed Trigger", 0, 999)

            radio.GPSfeatures.GPSmodes.Add("0", "GPS Disabled.  MODEM only")
            radio.GPSfeatures.GPSmodes.Add("2", "RavTrack PC/Base")
            radio.GPSfeatures.GPSmodes.Add("3", "Radar")
            radio.GPSfeatures.GPSmodes.Add("4", "GPS Display")
            radio.GPSfeatures.GPSmodes.Add("5", "LX Receive Only")
            radio.GPSfeatures.GPSmodes.Add("11", "GPS and Data")
            radio.GPSfeatures.GPSmodes.Add("15", "Atlas SM")

            radio.GPSfeatures.AddInputBit(0, BITFUNCTION.ACTIVELOW)
            radio.GPSfeatures.AddInputBit(1, BITFUNCTION.ACTIVEHIGH)
            radio.GPSfeatures.AddInputBit(2, BITFUNCTION.EXCEPTION)


            '' Create channel list
            Dim freq As Frequency
            ' Six simplex channels, identical to the SM and PL lists.
            Dim rx As Double = 148.35
            Dim tx As Double = 148.35
            Dim bw As Frequency.BANDWIDTHTYPES = Frequency.BANDWIDTHTYPES.WIDE
            Dim num As Integer = 1
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            rx = 150.1
            tx = 150.1
            bw = Frequency.BANDWIDTHTYPES.UNKNOWN
            num = 2
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            rx = 150.3
            tx = 150.3
            bw = Frequency.BANDWIDTHTYPES.NARROW
            num = 3
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            rx = 150.4
            tx = 150.4
            bw = Frequency.BANDWIDTHTYPES.NARROW
            num = 4
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            rx = 150.5
            tx = 150.5
            bw = Frequency.BANDWIDTHTYPES.NARROW
            num = 5
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            'frequency 6
            rx = 150.6
            tx = 150.6
            bw = Frequency.BANDWIDTHTYPES.NARROW
            num = 6
            freq = New Frequency(rx, tx, bw, num)
            radio.Channels.Add(freq)

            ' The channel number range 1 to 6 matches the six entries just added.
            radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)

            '''''''' Repeater 
            radio.Repeater = New RepeaterSetting("ATX", False)
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")


            radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")

            ''''' Repeater settings for multihop
            radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
            radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

        Catch x As Exception

        End Try
    End Sub


    ''''' Finds Radio Model based on FeatureSetting  MODEL: parameter
    Public Function FindRadioModel(ByRef m As String) As TornetoModel
        ' Returns the first radio in MyRadios whose ModelNumber value equals m after both sides
        ' are upper-cased and trimmed, so " rv-m7-pl" finds an entry whose value is RV-M7-PL. If
        ' two entries share a model string, the earlier one wins. Each entry needs ModelNumber
        ' assigned, as every Model* routine here does, or reading its Value fails. A Nothing
        ' argument makes m.ToUpper throw.
        For Each r As TornetoModel In MyRadios
            If r.ModelNumber.Value.ToUpper.Trim = m.ToUpper.Trim Then
                Return r
            End If
        Next
        ' No match, including an empty MyRadios, yields Nothing, so callers must check before
        ' using the result.
        Return Nothing
    End Function


    ''' <summary>
    ''' Linear search that returns the zero-based position of the first element whose rate equals b.
    ''' For rates 1200, 2400 and 9600 with b of 9600, the loop counts 0, 1, 2 and returns 2. The
    ''' ByRef parameters are only read.
    ''' </summary>
    Private Function FindBaudIndex(ByRef l As List(Of BaudRateType), ByRef b As Integer) As Integer
        Dim cnt As Integer = 0
        For Each element As BaudRateType In l
            If element.rate = b Then
                Return cnt
            End If
            ' The counter advances only after a non-matching element, so it always equals the
            ' index of the element being tested.
            cnt += 1
        Next
        ' Minus one signals that no element has the requested rate, which is also the result for
        ' an empty list.
        Return -1
    End Function

End Module
