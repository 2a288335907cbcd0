Option Explicit On 

Imports WindowsApplication1.MainSubs

Public Module INIsubs

    ''' <summary>
    ''' Any failure while restoring is swallowed, so the caller cannot tell whether rd was loaded.
    ''' </summary>
    Public Sub LoadProductConfigXML(ByVal Fname As String, ByRef rd As TornetoModel)
        Dim XR As XMLsaver = Nothing
        XR = New XMLsaver
        Try
            XR.RestoreXMLobject(Fname, rd)
        Catch ex As Exception

        End Try
        XR = Nothing
    End Sub

    ''' <summary>
    ''' Writes the lines that IniParse reads back, so the keys here must match its cases; the
    ''' SavedOn and END lines match no case and are skipped on load.
    ''' </summary>
    Public Sub SaveConfig(ByVal ConfigFile As String)
        Dim IsReset As Boolean = True

        Try

            FileOpen(2, ConfigFile, OpenMode.Output)
            PrintLine(2, "MANAGER Configuration file")
            PrintLine(2, "SavedOn, " + DateString + ", " + TimeString)
            'save current values
            PrintLine(2, "SerPortNum, " + Declarations.ManagerIOport)
            PrintLine(2, "SerBaud, " + Manager.MyCommPipe.COMbaud.ToString)
            PrintLine(2, "MODEL, ", Trim(Manager.ModelNumBox.Text))
            PrintLine(2, "AutoDetectRadio, " + Str(IsTrue(Manager.AutoDetect.Checked)))
            PrintLine(2, "FactoryFunctions, " + Str(IsTrue(Declarations.FactoryFunctions)))
            'Comm network information
            Declarations.ManagerCommMode = Manager.MyCommPipe.MyCommMethod.ToString
            PrintLine(2, "CommMode, " + Declarations.ManagerCommMode)
            PrintLine(2, "HostIP, " + Declarations.HostIPaddress)
            PrintLine(2, "HostPort, " + Declarations.HostPortNumber.ToString)
            PrintLine(2, "FirmwareLocation, " + FirmwareUpdate.DirectoryName)
            ' Mark end of file
            PrintLine(2, "END")
            FileClose(2)

        Catch ex As Exception
            FileClose(2)
            MsgBox("Manager.ini could not be saved." & vbCr & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The first word is the key, compared case-insensitively; unknown keys and blank lines change
    ''' nothing.
    ''' </summary>
    Public Sub IniParse(ByVal AL As String)


        Dim Parameter As String = ""
        Parameter = Trim(UCase(GetCSWord(AL, 1)))

        Select Case Parameter

            Case UCase("HostIP")
                HostIPaddress = CStr(GetCSWord(AL, 2))
                Manager.MyCommPipe.HostIP = HostIPaddress

            Case UCase("HostPort")
                ' GetCSInt always splits on commas, and a value that is not a number gives 0.
                HostPortNumber = CInt(GetCSInt(AL, 2))
                Manager.MyCommPipe.HostPort = HostPortNumber

            Case UCase("MyCompanyName")
                MyCompanyName = CStr(GetCSWord(AL, 2))

            Case UCase("RadioModel")
                CurrentRadio = GetRadioModel(CStr(GetCSWord(AL, 2)))

            Case UCase("SerPortNum")
                ManagerIOport = CStr(GetCSWord(AL, 2))


            Case UCase("SerBaud")
                PositionCombo(Manager.COMBaudBox, CStr(GetCSInt(AL, 2)))


            Case UCase("AutoDetectRadio")
                Manager.AutoDetect.Checked = IsOne(CInt(GetCSInt(AL, 2)))

            Case UCase("CommMode")
                ' Enum names are matched case-sensitively; any other value leaves the current mode
                ' unchanged.
                Select Case CStr(GetCSWord(AL, 2))
                    Case CommunicationPipe.CommunicationMethod.COMport.ToString
                        Manager.MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.COMport)
                    Case CommunicationPipe.CommunicationMethod.TCPclient.ToString
                        Manager.MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.TCPclient)
                End Select


            Case UCase("FactoryFunctions")
                FactoryFunctions = IsOne(CInt(GetCSInt(AL, 2)))
                If FactoryFunctions Then
                    Manager.FactoryBox.Visible = True
                Else
                    Manager.FactoryBox.Visible = False
                End If
            Case UCase("MODEL")
                ' An exception from positioning or initialising is shown as an unsupported model,
                ' and loading carries on with the next line.
                Try
                    PositionCombo(Manager.ModelNumBox, Trim(CStr(GetCSWord(AL, 2))))
                    Manager.InitConfigWindows(Manager.ModelNumBox.SelectedIndex)
                Catch ex As Exception
                    MsgBox("Unsupported model: " + Trim(CStr(GetCSWord(AL, 2))))
                End Try

            Case UCase("FirmwareLocation")
                FirmwareUpdate.DirectoryName = CStr(GetCSWord(AL, 2))
        End Select
    End Sub


    ''' <summary>
    ''' Lines are applied in file order, so a repeated key ends with its last value.
    ''' </summary>
    Public Sub LoadConfig(ByVal ConfigFile As String)
        Dim S As String = ""
        Dim LineNumber As Integer

        ' Make sure no files are open while we are trying to open a file
        FileClose(2)

        Dim IsReset As Boolean = True

        Try
            'Load up master config file

            FileOpen(2, ConfigFile, OpenMode.Input)

            LineNumber = 0

            While Not (EOF(2))
                S = LineInput(2)
                IniParse(S)
                ' Counts completed lines only, so the error message shows the zero-based index of
                ' the failing line.
                LineNumber += 1
            End While
            FileClose(2)

        Catch ex As Exception
            ' The file is closed first, so SaveConfig can open it again.
            FileClose(2)
            Dim rsp As Integer = CInt(MsgBox("Critical Error!  Manager.ini file is corrupt or missing. Line:" + Str(LineNumber) + " " + S + vbCr + "Recreate it?", MsgBoxStyle.YesNo))

            If rsp = MsgBoxResult.Yes Then
                ' The new file holds the settings currently in memory, not defaults, and the file
                ' is not read again; No ends the program.
                SaveConfig(ConfigFile)
            Else
                End
            End If

        End Try

    End Sub


    ''' <summary>
    ''' A comma takes priority over "=", and a space is used when neither is present; empty fields
    ''' still count, so "a,,b" gives 3.
    ''' </summary>
    Public Function CountCSWords(ByVal S As Object) As Integer
        'counts the number of comma separated words in a string 
        Dim sep As String = ""
        Dim ct As Integer
        Dim Indx As Integer

        If InStr(CStr(S), "=") > 0 Then sep = "="
        If InStr(CStr(S), ",") > 0 Then sep = ","
        If sep = "" Then sep = " "

        If VarType(S) <> VariantType.String Or Len(S) = 0 Then Return 0

        ct = 1
        Indx = InStr(CStr(S), sep)

        While Indx > 0
            ct += 1
            Indx = InStr(Indx + 1, CStr(S), sep)
        End While
        Return ct
    End Function

    ''' <summary>
    ''' Any of , : ; = or space ends a word and runs of them collapse, so "a,, b" with Indx 2 gives
    ''' "b"; "" if there are fewer words.
    ''' </summary>
    Public Function GetWordInString(ByVal s As String, ByVal Indx As Integer)
        Dim SRND As Integer
        Dim WW As String
        Dim ww2 As String
        Dim ct As Integer
        Dim flag As Boolean

        'Returns the Nth word in a string
        'Starting with Indx= 1, first word
        '                   = 2, second word ...

        SRND = 1 'string start index
        WW = ""  'word building string
        ct = 0  ' word counter

        flag = False
        'check for first two blank

        While SRND <= Len(s)
            ww2 = Mid(s, SRND, 1)
            If InStr(",: ;=", ww2) = 0 Then
                flag = True
                WW = WW + ww2

            Else
                ' there are two break characters.. signal the start of the word
                If flag = True Then
                    'last character was a break..  a new word is here

                    flag = False 'true if previous was a break character
                    ct = ct + 1
                    If ct = Indx Then Return WW
                    WW = ""
                End If

            End If
            SRND = SRND + 1
        End While
        If flag = True Then ct = ct + 1
        If ct = Indx And flag = True Then Return WW
        Return ""

    End Function

    Public Function GetCSWord(ByVal s As String, ByVal Indx As Integer) As Object

        s = Trim(s)

        'comma separated word search
        '
        Dim Separator As String = ""
        If InStr(s, "=") > 0 Then Separator = "="
        If InStr(s, ",") > 0 Then Separator = ","
        ' A colon splits only a line with no comma or "=", so a value such as a drive letter's
        ' "C:" does not change how the line splits.
        If InStr(s, ":") > 0 And Separator = "" Then Separator = ":"   'for time strings
        If Separator = "" Then Separator = " "

        ' This count never splits on colons, so with ":" as the separator the range check can
        ' differ from the real number of words.
        Dim SepCount As Integer = CountCSWords(s)

        If Indx < 1 Or Indx > SepCount Then Return ""


        'find start index of word 
        Dim SRND As Integer = 1
        Dim J As Integer
        For J = 2 To Indx
            SRND = InStr(SRND, s, Separator) + 1
        Next J
        'find the end of the word
        Dim EWW As Integer = InStr(SRND, s, Separator) - 1
        ' With no later separator, the word runs to the end of the string.
        If EWW <= 0 Or EWW < SRND Then EWW = Len(s)

        'extract WW from the string
        Return Trim(Mid(s, SRND, EWW - SRND + 1))
    End Function

    ''' <summary>
    ''' Always splits on commas; Val reads leading digits, so " 19200" gives 19200, "12abc" gives
    ''' 12, and an overflow falls through to 0.
    ''' </summary>
    Public Function GetCSInt(ByVal S As String, ByVal Indx As Integer) As Long
        On Error GoTo ErrHandler
        Dim SepCount As Integer = CountCSWords(S)
        If Indx < 1 Or Indx > SepCount Then Return 0

        'find start index of word 
        Dim SRND As Integer = 1
        Dim J As Integer

        For J = 2 To Indx
            SRND = InStr(SRND, S, ",") + 1
        Next J

        'find the end of the word
        Dim EWW As Integer = InStr(SRND, S, ",") - 1
        If EWW <= 0 Or EWW < SRND Then EWW = Len(S)
        'extract WW from the string

        Dim RT As String = Trim(Mid(S, SRND, EWW - SRND + 1))
        If Len(RT) > 0 Then Return CLng(Val(RT))
        Return 0
ErrHandler:
        Return 0

    End Function
    ''' <summary>
    ''' The runtime type of rd is saved, and any failure is passed on to the caller.
    ''' </summary>
    Public Sub SaveRadioData(ByVal Fname As String, ByRef rd As TornetoModel)
        Dim XW As XMLsaver = Nothing
        XW = New XMLsaver
        Try
            XW.SaveToXML(Fname, rd, rd.GetType)
        Catch e As Exception
            Throw
        End Try
        XW = Nothing
    End Sub

End Module
