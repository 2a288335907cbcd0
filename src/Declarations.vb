Module Declarations

#Region "Constants"
  Public Const maxCHANNELS = 99           'maximum number of channels supported in our radios
  Public Const maxPARAMETERS = 200        'used by both clone file and edit file
  Public Const productNONE = 0
  Public Const productM7 = 1
  Public Const productM7GX = 2
  Public Const productM5 = 3
  Public Const productM3 = 4
  Public Const productPL = 5
  ''' <summary>
  ''' This is also the highest product code, so an array declared with this bound indexes
  ''' productNONE through productPL.
  ''' </summary>
  Public Const maxProducts = 5            'number of different products
  Public Const maxSERIALRATES = 20        '1200 bps to 921600
  Public Const maxOTARATES = 20           'OTA data rates
  Public Const maxTRIGBITS = 16
  Public Const FileExtension As String = "rdax"
  Public Const FileExtension_Old As String = "rdat"
  Public Const MaxComPortTries = 3
  Public Const MAX_TERMINAL_CHARS = 10000
  Public Const maxCOMPORTS = 24
  ''' <summary>
  ''' This is only the starting capacity of MyRadios. A List grows past it, so it is not a limit on
  ''' the number of models.
  ''' </summary>
  Public MAXRADIOMODELS As Integer = 20
  ''' <summary>
  ''' Arrays declared with this bound have 201 entries, 0 to 200. ProcessNewData leaves Lines(0)
  ''' unused and caps each line at 200 characters.
  ''' </summary>
  Public Const maxCOMMANDLINES = 200 'for "Lines" variable
  Public Const PPP_WAIT = 1.5 'seconds to wait between PPP commands
  Public Const PPPTCP_WAIT = 5 'seconds to wait for #show ppp command
  Public Const PASS_WAIT = 0.5 'seconds to wait before firing another "+++"
  Public Const MAX_PASS_WAIT = 30 'seconds to wait for a bad "+++"before giving up
  Public Const ENTERED_PASS_WAIT = 1.5 'seconds to wait before firing another "Pass from user"
  Public Const COMMAND_WAIT = 1.5 'seconds to wait before firing another command
  Public Const COMMAND_WAIT_PING = 5 'seconds to wait before firing another command
  ''' <summary>
  ''' CommandQueue is declared with this bound, so it holds entries 0 to 200.
  ''' </summary>
  Public Const maxQUEUE = 200 'up to 200 command entries in our Queue
  Public Const TX_TIME_MAX = 20 'seconds before we think something went wrong while transmitting
  Public Const TCPCLIENT_TXT = "TCP Client"
  Public Const TCPSERVER_TXT = "TCP Server"
  Public Const STOP_SERVER = "Stop Server"

  'Image list constants.  These must match the linked .bmp names
  Public Const IMG_CH = "IMG_CH"
  Public Const IMG_TX = "IMG_TX"
  Public Const IMG_RX = "IMG_RX"
  Public Const IMG_WIDE = "IMG_WIDE"
  Public Const IMG_NARROW = "IMG_NARROW"
  Public Const IMG_BANDWIDTH = "IMG_BANDWIDTH"

#End Region

#Region "Structures"

  Public Structure FlashData
    Dim Command As String
    Dim Parameter As String
    Dim UserSet As Boolean
    Dim Factory As Boolean
    Dim ReadIn As Boolean 'makes it possible to read a flash into the Terminal window, not into parameters
    Dim Changed As Boolean 'some items, like file download or istream require programming only when button is pressed, no need to auto Flash on change
    Dim CannotWrite As Boolean 'all clock sources except crystal should have this set to true as they cannot be written via #flash00 command
  End Structure

  Public Structure IObits
    ''' <summary>
    ''' These fields have no declared type, so each is an Object.
    ''' </summary>
    Dim TrigBits
    Dim TrigPol
    Dim TrigEX
  End Structure


  Public Structure QueueItems
    Dim EntryInQueue As Boolean
    Dim CommandToSend As String
    Dim ParameterToSend As String
    Dim Status As RadioResponses
  End Structure

#End Region

#Region "Enumerations"

  ' Used for Trig Bits and TxKey
  Enum TrigBitsOperation As Integer
    Unused = 0
    ActiveHigh = 1
    ActiveLow = 2
    Exception = 3
    UnknownOperation = 4 'UnknownOperation is if a bad value is sent to TrigBitsFunction

  End Enum

  ''' <summary>
  ''' ProcessNewData sets GotOK only for a line that is exactly "OK" and GotTIMEOUT only for a line
  ''' that is exactly "TIMEOUT". It sets GotError for any line containing "error" in any case,
  ''' GotEndRPR for "&lt;/RPR&gt;", and GotBootloadPrompt for "Bootload" or "RVBL&gt;". A password
  ''' prompt sets RadioCommands.GotPASSprompt, not PasswordPrompt.
  ''' </summary>
  Enum RadioResponses As Integer
    NothingYet = 0
    GotOK = 1
    GotError = 2
    GotEndRPR = 3
    GotTIMEOUT = 4 'this one comes from test message we send with the PING option
    TimedOut = 5 'did not see anything in RX after waiting designated time
    GotJunk = 6
    PasswordPrompt = 7
    GotBootloadPrompt = 8
  End Enum

  'ProgramState Values are assigned to Manager.ProcessCommand () state variable
  'THIS STATE MACHINE IS RUN EACH TIME PROGRAM TIMER IS CALLED (every 100ms)
  Enum csSTATE As Integer
    IDLE = 0                  'Idle state when nothing needs to be processed
    SEND_PLUSPLUSPLUS = 1     'actively checking to send +++ to enter Command-Mode
    WAIT4COMMAND_MODE = 2      'past +++ (or already have +++), waiting for Command Mode
    WAIT4PASSWORDPROMPT = 3   'entered Command Mode (either by succeeding at +++ or by direct user command input), now Waiting for Password Prompt """""Password:"""""
    GET_PASS_FROM_USER = 4    'got a password prompt.  In GET_PASS_FROM_USER
    SENDPASSWORD_STATE = 5    'got enough Characters to generate a response, now comparing that response to use input
    OK_PASSWORD_STATE = 6     'Password entered is good.  Now running stuff that was on queue when password was run
    SENSE_IO = 7  'manager searching for radio hardware (our old old old python based discover stuff
    FAILED_ENTERING = 8
    WAITING_TO_CONNECT = 9  'used for TCP client to radio to wait a bit for radio to start pinging at us
    OPEN_CONNECTION = 10  'Serial port is open.  If it is the real Serial Port or a USB or Bluetooth we try #show devices show 99
    COMOPEN_BUT_OFFLINE = 11  'com port is open but the #show devices show 99 said sonething else is using that com port
    READY4COMMAND = 12   'Waiting for something to populate the Command Queue.  This stuff came from user input
    WAIT4RESPONSE = 13    'this is running after we have a command stuffed into "begin processing a command" state
    WAIT4PINGANSWER = 14      'waiting for a response to our test message.
    VALID_RESPONSE = 15      'finished waiting for a response and we have a valid response
    INVALID_RESPONSE = 16      'bad/no response to a command.
    NO_RESPONSE = 17
    FIRMWARE_UPDATE = 18
    GOING_TO_IDLE = 19
    GET_RADIO_INFO = 20
    WAIT_FOR_IO_INFO = 21
    RADIO_IS_CONNECTED = 22   'link open in transparent (data) mode, not command mode
  End Enum

  ' What the user asked for, held in CurrentOperation. The pairs share a value: the buttons set
  ' READ, WRITE, IDLE and TXRX, while the completion in READY4COMMAND tests READ_RADIO,
  ' WRITE_RADIO, NONE and EXIT_COMMAND_MODE.
  Enum OPERATIONS As Integer
    NONE = 0
    IDLE = 0
    READ_RADIO = 1
    READ = 1
    WRITE_RADIO = 2
    WRITE = 2
    WRITE_AND_EXIT = 3
    LINK_TEST = 4             'Discover: +++ once the link is open
    EXIT_COMMAND_MODE = 5
    TXRX = 5                  'back to transparent data after EXIT
  End Enum

  Enum MACHINESTATES As Integer
    POWERINGDOWN = 6          'OFF sent to a locator model
  End Enum


  Enum OperatorActions As Integer
    Idle
    StoringSettings 'trying to store without rebooting
    StoringSettingsandExiting 'store and then reboot the radio
    ReadingAllSettings
    FindingRadio
    ExitandClose
    PortClosed
  End Enum

  Enum viewMODES As Integer
    BASIC
    EXPERT
  End Enum
#End Region

#Region "Variables"
    Public ManagerCommMode As String  'df00=Unused; df01 or 115200=Serial Port; DF02 or tcpclient
    Public CommandModeTries, BaudTries, DataBitTries As Integer
    Public NewComms As RadioCommands
    Public FactoryFunctions As Boolean  'are we to show hidden/factory commands
    'data variable for download file name
    Public ManagerDataDir, LastStoreDirectory As String 'last place we opened a file
    Public RadioIsTransmitting As Boolean
    Public TXtimer As Single
    'sub ProcessCommand Easy Functions
    Public FactoryReadIn As Boolean  'just what the name says
    Public CommandCount As Integer = 0
    Public CommandErrorCount As Integer = 0  ' if we hit 3 in a row we need to reboot
    Public ProgramOperation As viewMODES
    ''' <summary>
    ''' ProcessNewData fills this as bytes arrive. TotalLines indexes the current entry of Lines,
    ''' and GotEOL stays True from a carriage return until the next printable character.
    ''' </summary>
    Structure RadioCommands
        Dim Response As RadioResponses
        Dim GotEOL As Boolean
        Dim GotRPR As Boolean
        Dim GotPASSprompt As Boolean
        Dim CommandSent As String
        Dim ParameterSent As String
        Dim InputBytes As String
        Dim TotalLines As Integer
        Dim TotalBytes As Integer
        Dim AbortOnErr As Boolean
    End Structure


  'Manager's Command Queue
  Public CommandQueue(maxQUEUE) As QueueItems

  ' Manager Screen command interpreter for commands
  Public Lines(maxCOMMANDLINES) As String 'some responses to commands can be very long (#Help all)
  Public ComTimer As Single = 0
  Public ComState As csSTATE
  Public GotOK As Boolean
  Public CurrentOperation As Integer
  Public Successful, ConnectedInCommandMode As Boolean
  Public ChangesSaved As Boolean = True
  Public PingTimeOut As Boolean = False
  Public ErrorLog, FirmwareVersion, RadioSerialNum As String
  'used for tcp tunnel-mode
  Public ManagerIOport As String
  'file header stuff
  Public MyCompanyName As String = ""
  Public ManagerConfigFile As String
  'this is the handle to the ToolTips (Help for Txt Boxes)
    Public mytip As ToolTip
    Public ThePassWord As String = ""
    Public MyRadios As List(Of TornetoModel) = New List(Of TornetoModel)(MAXRADIOMODELS)
    Friend CurrentRadio As TornetoModel
    Public TotalRepeaterEntries As Integer
    Public LogFileName As String
    Public LogFilePath As String
    Public LastRXfreq As Double
    Public MyTerminal As TerminalForm
    Public HostIPaddress As String = "10.10.10.10"
    ''' <summary>
    ''' Port 23 is the standard Telnet port.
    ''' </summary>
    Public HostPortNumber As Integer = 23
    'sequence Form Data
    Public CurrentChannelNodeClicked As Integer = -1
    Public CurrentChannelBranchClicked As Integer = -1
    'for Manager reboot counters and timers
    Public CommandModeTimeout As Integer = 60

#End Region

End Module

' Function of a trigger input. The UI and the radio's TRIGBITS/TRIGPOL/TRIGEX replies set
' ACTIVEHIGH, ACTIVELOW and EXCEPTION; BuildTrigMasks counts them as OUTPUT, INHIBIT and EXCITE.
Public Enum BITFUNCTION As Integer
  NOTUSED = 0
  ACTIVEHIGH = 1
  ACTIVELOW = 2
  EXCEPTION = 3
  OUTPUT = 1
  INHIBIT = 2
  EXCITE = 3
End Enum

Public Enum BOOTLOADERS As Integer
  BOOT_NONE = 0
  BOOT_2012 = 1
End Enum
