' Builds and drains a numbered queue of radio commands with their parameters, ties WinForms
' controls to the radio model's feature objects, and parses reply lines held in Lines.
' ReadAllSettings empties the queue and then queues read requests. The typed PutInCommandQueue
' overloads drop Nothing, and some also filter on firmware version or the Expert flag, before
' calling the string overload, which fills the lowest free slot from 1 upward. RemovedFromQueue
' shifts the remaining entries down after the front one. The Initialize helpers clear old
' bindings, hide the control when the feature is absent, and take Enabled from VersionIsAtLeast
' and Visible from Expert and ProgramOperation. The parsers read Lines(1) to
' Lines(NewComms.TotalLines), which ClearMyComData resets.
Option Explicit On
Module Subs


    Public Sub ReadAllSettings(ByVal TheModelNumber As Integer)
        'Take every single feature that is updatable by the program in the radio and put it into the queue.
        'A complete result would be to initialize the radio setting using the READALL command, 
        'but it is faster to communicate if each parameter is read specifically.
        FlushQueue()
        ' Counters and display boxes are reset before anything is queued, so text left from an
        ' earlier radio is not shown while these reads wait to be sent.
        CommandCount = 0
        CommandErrorCount = 0
        Manager.SerialBox.Text = ""
        Manager.BandBox.Text = ""
        Manager.KeyPhrase.Text = ""
        Manager.Update7.Checked = False
        ' These three go in first and take the lowest slots, so they leave the queue first. Later
        ' version gates in this method use whatever Manager.VersionBox holds now, not the version
        ' this read will return.
        PutInCommandQueue(CurrentRadio.SerialNumber, "")
        PutInCommandQueue(CurrentRadio.FirmwareVersion, "")
        PutInCommandQueue(CurrentRadio.CommandFreqList, "")
        ' Channel contents are read only in EXPERT mode, and only when the radio has a frequency
        ' list, a channel collection and programmable IF.
        If ProgramOperation = viewMODES.EXPERT Then
            'CHECK IF FEATURE IS ACTUALLY THERE
            If CurrentRadio.CommandFreqList.Count > 0 And Not CurrentRadio.Channels Is Nothing And CurrentRadio.IFprogrammable Then
                'Get each frequency from the radio
                For Each AFreq As Frequency In CurrentRadio.Channels
                    ' Each channel adds three entries: the channel command with the channel number
                    ' as parameter, the same command with none, and the IFBW read. With 8 channels
                    ' that is 24 slots plus the one queued after the loop, all counted against
                    ' maxQUEUE.
                    PutInCommandQueue(CurrentRadio.Channel.Command, AFreq.ChannelNumber.ToString)
                    PutInCommandQueue(CurrentRadio.Channel.Command, "") 'READ
                    'Also need to read IFBW settings
                    PutInCommandQueue(CurrentRadio.CommandIFBW, "")
                Next
                'Select the first channel using the class to track it
                PutInCommandQueue(CurrentRadio.Channel)
            End If
        End If
        If Not CurrentRadio.Repeater Is Nothing Then
            ' The repeater table is fetched with a single read-all command rather than one read
            ' per entry.
            PutInCommandQueue(CurrentRadio.Repeater.CommandReadAll, "")
        End If
        ' The band read is queued only for firmware B10 or later, as judged by VersionIsAtLeast at
        ' this moment.
        If VersionIsAtLeast("B10") Then PutInCommandQueue(CurrentRadio.CommandBAND, "") : Manager.BandBox.Text = ""
        Dim FeaturesList As List(Of Object)
        Dim FObject As Object
        ' GetListOfCommands supplies the radio's feature objects through its argument. Elements
        ' that are Nothing are skipped below.
        CurrentRadio.GetListOfCommands(FeaturesList)
        For Each FObject In FeaturesList
            ' FObject is typed Object, so the overload is picked at run time from each element's
            ' actual type. Each kind of feature therefore applies its own version and expert
            ' filters.
            If Not FObject Is Nothing Then PutInCommandQueue(FObject, "")
        Next
        ' The trigger masks, in the order ProcessACommand needs: TRIGBITS before TRIGEX and TRIGPOL.
        If Not CurrentRadio.GPSfeatures Is Nothing Then
            ' These are plain command strings, so they go through the string overload with no
            ' version or expert check. They are guarded only by the presence of GPS features.
            PutInCommandQueue("TRIGBITS", "")
            PutInCommandQueue("TRIGEX", "")
            PutInCommandQueue("TRIGPOL", "")
        End If
    End Sub

    ''' <summary>
    ''' Queues the setting's own trimmed Value as the parameter. The two-argument overloads take the
    ''' parameter from the caller instead, and ReadAllSettings passes an empty one. Any exception,
    ''' such as Trim on a Value of Nothing, is swallowed and nothing is queued.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As FeatureSetting)
        Try
            If Not fs Is Nothing Then
                PutInCommandQueue(fs.Command, fs.Value.Trim)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies no version or expert filter. Only a Nothing setting is dropped.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As FeatureSetting, ByRef parm As String)
        Try
            If Not fs Is Nothing Then
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Filters on the Expert flag but not on firmware version.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As HexSetting, ByRef parm As String)
        Try
            If Not fs Is Nothing Then
                ' Or evaluates both sides. The entry is queued when the program is in EXPERT mode
                ' or when the setting is not expert-only.
                If ProgramOperation = viewMODES.EXPERT Or Not fs.Expert Then
                    PutInCommandQueue(fs.Command, parm)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same filter as the two-argument HexSetting overload, but fs.Value is sent untrimmed.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As HexSetting)
        Try
            If Not fs Is Nothing Then
                If ProgramOperation = viewMODES.EXPERT Or Not fs.Expert Then
                    PutInCommandQueue(fs.Command, fs.Value)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub PutInCommandQueue(ByRef fs As Feature)
        Try
            If Not fs Is Nothing Then
                ' No blank check is needed here, because the one-argument VersionIsAtLeast returns
                ' True for an empty MinVersion.
                If VersionIsAtLeast(fs.MinVersion) = False Then Exit Sub
                If ProgramOperation = viewMODES.EXPERT Or Not fs.Expert Then _
                    PutInCommandQueue(fs.Command, fs.Value)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Filters on version only. An expert-only feature is still queued in BASIC mode when the
    ''' caller passes a parameter.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As Feature, ByRef parm As String)
        Try
            If Not fs Is Nothing Then

                ' A blank MinVersion skips the check. A MinVersion of Nothing throws here, and the
                ' catch drops the entry.
                If fs.MinVersion.Trim.Length > 0 Then
                    If VersionIsAtLeast(fs.MinVersion) = False Then Exit Sub
                End If
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same rules as the Feature overload that takes a parameter: version gate only, with a blank
    ''' MinVersion meaning no gate.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As IntegerFeature, ByRef parm As String)
        Try
            If Not fs Is Nothing Then
                If fs.MinVersion.Trim.Length > 0 Then
                    If VersionIsAtLeast(fs.MinVersion) = False Then Exit Sub
                End If
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends the integer Value as text after both the version gate and the expert gate.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As IntegerFeature)
        Try
            If Not fs Is Nothing Then
                If fs.MinVersion.Trim.Length > 0 Then
                    If VersionIsAtLeast(fs.MinVersion) = False Then Exit Sub
                End If
                If ProgramOperation = viewMODES.EXPERT Or Not fs.Expert Then _
                     PutInCommandQueue(fs.Command, fs.Value.ToString)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The parameter comes from CommandProp rather than a Value field. This overload has no version
    ''' gate.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As BinaryFeature)
        Try
            If Not fs Is Nothing Then
                If ProgramOperation = viewMODES.EXPERT Or Not fs.Expert Then _
                    PutInCommandQueue(fs.Command, fs.CommandProp)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Version gate only. The caller's parameter is queued whatever the Expert flag is.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As BinaryFeature, ByRef parm As String)
        Try
            If Not fs Is Nothing Then
                If VersionIsAtLeast(fs.MinVersion) = False Then Exit Sub
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Version gate only, with the caller's parameter.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As BinMaskedSetting, ByRef parm As String)
        Try
            If Not fs Is Nothing Then
                If VersionIsAtLeast(fs.MinVersion) = False Then Exit Sub
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Queues the mask's Value converted with CStr, after the version gate. A blank MinVersion
    ''' skips the gate.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As BinMaskedSetting)
        Try
            If Not fs Is Nothing Then
                If fs.MinVersion.Trim.Length > 0 Then
                    If VersionIsAtLeast(fs.MinVersion) = False Then Exit Sub
                End If
                PutInCommandQueue(fs.Command, CStr(fs.Value))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the value into the control once, with no binding. The control is hidden and disabled
    ''' when there is no feature or its command is blank. The function returns True only when the
    ''' control is shown, and an unexpected exception returns the default False.
    ''' </summary>
    Public Function SetUpDownFeature(ByRef cb As System.Windows.Forms.NumericUpDown, ByRef ft As Feature) As Boolean
        Try
            If ft Is Nothing Then
                cb.Visible = False
                cb.Enabled = False
                Return False
            End If

            ' Count on a string is its character count, so a command made only of spaces is
            ' treated as absent.
            If ft.Command.Trim.Count = 0 Then
                cb.Visible = False
                cb.Enabled = False
                Return False
            End If
            Try
                ' NumericUpDown rejects text that is not numeric and values outside its range. For
                ' example, "12" loads 12, while "abc", or a value above Maximum, falls to Minimum.
                cb.Value = Convert.ToDecimal(ft.Value)
            Catch ex As Exception
                cb.Value = cb.Minimum
            End Try

            cb.Visible = True
            cb.Enabled = True
            Return True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Sets the box once from the feature's text value, with no data binding. Later changes to the
    ''' feature are not reflected in the box.
    ''' </summary>
    Public Sub SetCheckFeature(ByRef cb As CheckBox, ByRef ft As Feature, ByRef inverted As Boolean)
        Try
            If ft Is Nothing Then
                cb.Visible = False
                cb.Enabled = False
                Exit Sub
            End If
            If ft.Command.Trim.Count = 0 Then
                cb.Visible = False
                cb.Enabled = False
                Exit Sub
            End If
            ' Xor flips the result for inverted boxes. For example, Value "1" gives checked
            ' normally and unchecked when inverted.
            cb.Checked = IsTrueOrOne(ft.Value) Xor inverted
            cb.Visible = True
            cb.Enabled = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Binds Checked two ways to BinaryOneProperty, or to BinaryZeroProperty when inverted, so
    ''' toggling the box updates the feature at once. Old bindings are cleared first so a box reused
    ''' for another model does not keep writing to the previous feature.
    ''' </summary>
    Public Function InitializeCheckboxFeature(ByRef cb As CheckBox, ByRef ft As Feature, ByRef inverted As Boolean) As Boolean
        cb.DataBindings.Clear()
        Dim SBbin As Binding
        If Not inverted Then
            SBbin = New Binding("Checked", ft, "BinaryOneProperty", False, DataSourceUpdateMode.OnPropertyChanged)
        Else
            SBbin = New Binding("Checked", ft, "BinaryZeroProperty", False, DataSourceUpdateMode.OnPropertyChanged)
        End If
        Try
            If ft Is Nothing Then
                cb.Visible = False
                ' An absent feature leaves the box showing the inverted flag, hidden and disabled.
                ' The binding is never added in this case.
                cb.Checked = inverted
                cb.Enabled = False
                Return False
            End If

            If ft.Command.Trim.Length = 0 Then
                cb.Visible = False
                cb.Checked = inverted
                cb.Enabled = False
                Return False
            End If

            ' The binding is added only after the checks, so hidden boxes stay unbound.
            cb.DataBindings.Add(SBbin)
            ' A feature that needs newer firmware keeps its box bound and visible but disabled.
            If ft.MinVersion.Trim.Length > 0 Then
                If VersionIsAtLeast(ft.MinVersion) = False Then
                    cb.Enabled = False
                Else
                    cb.Enabled = True
                End If
            Else
                cb.Enabled = True
            End If
            If Not ft.Expert Then
                cb.Visible = True
                Return True
            End If
            ' Expert-only features are shown, and reported as shown, only in EXPERT mode.
            cb.Visible = (ProgramOperation = viewMODES.EXPERT)
            Return (ProgramOperation = viewMODES.EXPERT)
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Binds Checked to the bit's ValueProp in both directions. The function returns True only when
    ''' the box is visible. Exceptions fall through to the default False.
    ''' </summary>
    Public Function SetCheckboxBinFeature(ByRef cb As CheckBox, ByRef ft As BinaryFeature, ByRef inverted As Boolean) As Boolean
        cb.DataBindings.Clear()

        Try
            Dim SBbin As Binding
            If Not inverted Then
                SBbin = New Binding("Checked", ft, "ValueProp", False, DataSourceUpdateMode.OnPropertyChanged)
            Else
                ' An inverted box shows and writes the opposite of the bit.
                SBbin = New Binding("Checked", ft, "ValueProp", False, DataSourceUpdateMode.OnPropertyChanged)
                ' Format runs when the bit is copied into the box and Parse when the box is copied
                ' back. Negating both means a True bit shows unchecked, and ticking the box stores
                ' False.
                AddHandler SBbin.Format, Sub(s As Object, ev As ConvertEventArgs) ev.Value = Not CBool(ev.Value)
                AddHandler SBbin.Parse, Sub(s As Object, ev As ConvertEventArgs) ev.Value = Not CBool(ev.Value)
            End If

            If ft Is Nothing Then
                cb.Visible = False
                ' With no feature, the box is left unbound, showing the inverted flag, hidden and
                ' disabled.
                cb.Checked = inverted
                cb.Enabled = False
                Return False
            End If

            ' The handle is made before binding: under Mono a binding added to a control that has
            ' none pushes its value again when the handle is made, even after it was removed, so an
            ' earlier model's value would come back into the box and the current model.
            Dim h As IntPtr = cb.Handle
            ' This follows the Handle access above, which creates the control's handle if it does
            ' not already exist.
            cb.DataBindings.Add(SBbin)
            If ft.MinVersion.Trim.Length > 0 Then
                If VersionIsAtLeast(ft.MinVersion) = False Then
                    cb.Enabled = False
                Else
                    cb.Enabled = True
                End If
            Else
                cb.Enabled = True
            End If
            If Not ft.Expert Then

                cb.Visible = True
                Return True
            End If
            cb.Visible = (ProgramOperation = viewMODES.EXPERT)
            Return (ProgramOperation = viewMODES.EXPERT)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Snaps a value down to a multiple of Increment and returns the new control value, or -1 when
    ''' ParmI is outside Minimum to Maximum or an exception occurs. For example, with Increment 5,
    ''' 23 gives Int(4.6)*5 = 20.
    ''' </summary>
    Public Function PositionUpDown(ByRef ud As Windows.Forms.NumericUpDown, ByVal ParmI As Integer) As Integer

        Try
            If ParmI < ud.Minimum Or ParmI > ud.Maximum Then Return -1
            Dim v As Integer
            ' Int rounds toward minus infinity, so a negative value can round below Minimum. For
            ' example, with Increment 5, -3 gives -5.
            v = Int(ParmI / ud.Increment) * ud.Increment
            ' A rounded value that fell below Minimum is raised back to Minimum.
            If v < ud.Minimum Then
                ud.Value = ud.Minimum
            Else
                If v > ud.Maximum Then
                    ud.Value = v
                Else
                    ud.Value = v
                End If
            End If
            Return ud.Value
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Shows and enables the control, then tries val, then def, then Minimum. For example, with
    ''' range 0–10, val 15 and def 3 set 3. The function returns the value set, or -1 on an
    ''' exception.
    ''' </summary>
    Public Function SetUpDownValue(ByRef UpDn As NumericUpDown, ByVal val As Integer, ByVal def As Integer) As Integer
        Try
            UpDn.Enabled = True
            UpDn.Visible = True
            If val >= UpDn.Minimum And val <= UpDn.Maximum Then
                UpDn.Value = val
                Return UpDn.Value
            End If
            If def >= UpDn.Minimum And def <= UpDn.Maximum Then
                UpDn.Value = def
                Return UpDn.Value
            End If
            UpDn.Value = UpDn.Minimum
            Return UpDn.Value
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Binds Value to the feature's IntegerProperty with formatting on, after fitting the control's
    ''' range to MinValue and MaxValue. Stale bindings are cleared first. The function returns True
    ''' only when the control is visible.
    ''' </summary>
    Public Function InitializeUpDown(ByRef WinObj As System.Windows.Forms.NumericUpDown, ByRef fl As Feature) As Boolean
        Try
            WinObj.DataBindings.Clear()
            Dim Wbind As New Binding("Value", fl, "IntegerProperty", True, DataSourceUpdateMode.OnPropertyChanged)
            If fl Is Nothing Then
                WinObj.Visible = False
                WinObj.Enabled = False
                Return False
            End If

            If fl.MinVersion.Trim.Length > 0 Then
                If VersionIsAtLeast(fl.MinVersion) = False Then
                    WinObj.Enabled = False
                Else
                    WinObj.Enabled = True
                End If
            Else
                WinObj.Enabled = True
            End If
            ' NumericUpDown moves the other bound when one bound is set past it. After both lines
            ' the range is exactly MinValue to MaxValue, provided MinValue is not above MaxValue.
            WinObj.Maximum = CDec(fl.MaxValue)
            WinObj.Minimum = CDec(fl.MinValue)
            ' An out-of-range model value is reset to MinValue before the binding pushes it into
            ' the control, which would otherwise refuse it. For example, with range 1–10, "0"
            ' becomes "1".
            If CDbl(fl.Value) < CDbl(WinObj.Minimum) Or CDbl(fl.Value) > CDbl(WinObj.Maximum) Then
                fl.Value = CStr(fl.MinValue)
            End If
            ' The binding is added only after the range and value agree.
            WinObj.DataBindings.Add(Wbind)
            If Not fl.Expert Then
                WinObj.Visible = True
                Return True
            End If
            WinObj.Visible = (ProgramOperation = viewMODES.EXPERT)
            Return (ProgramOperation = viewMODES.EXPERT)
        Catch ex As Exception

        End Try
        Return False
    End Function
    ''' <summary>
    ''' Same as InitializeUpDown for a FeatureSetting, but with no version gate. Enabled follows
    ''' visibility, so an expert-only control in BASIC mode is both hidden and disabled.
    ''' </summary>
    Public Function InitializeUpDownFeature(ByRef WinObj As System.Windows.Forms.NumericUpDown, ByRef fl As FeatureSetting) As Boolean
        Try
            WinObj.DataBindings.Clear()
            Dim Wbind As New Binding("Value", fl, "IntegerProperty", True, DataSourceUpdateMode.OnPropertyChanged)
            If fl Is Nothing Then
                WinObj.Visible = False
                WinObj.Enabled = False
                Return False
            End If

            WinObj.Maximum = CDec(fl.MaxValue)
            WinObj.Minimum = CDec(fl.MinValue)
            ' An out-of-range value is replaced before binding. For example, with range 0–7, "9"
            ' becomes the text of MinValue.
            If CDbl(fl.Value) < CDbl(WinObj.Minimum) Or CDbl(fl.Value) > CDbl(WinObj.Maximum) Then
                fl.Value = CStr(fl.MinValue)
            End If
            WinObj.DataBindings.Add(Wbind)
            If Not fl.Expert Then
                WinObj.Visible = True
                WinObj.Enabled = True
                Return True
            End If
            WinObj.Visible = (ProgramOperation = viewMODES.EXPERT)
            WinObj.Enabled = (ProgramOperation = viewMODES.EXPERT)
            Return (ProgramOperation = viewMODES.EXPERT)
        Catch ex As Exception

        End Try
        Return False
    End Function
    ''' <summary>
    ''' Binds Value to the IntegerFeature's ValueProperty. A feature that needs newer firmware is
    ''' shown but disabled. The function returns True only when the control ends up visible.
    ''' </summary>
    Public Function InitializeUpDnIntFeature(ByRef WinObj As System.Windows.Forms.NumericUpDown, ByRef fl As IntegerFeature) As Boolean
        Try
            If WinObj Is Nothing Then Return False
            If fl Is Nothing Or WinObj Is Nothing Then
                WinObj.Visible = False
                WinObj.Enabled = False
                Return False
            End If

            If fl.MinVersion.Trim.Length > 0 Then
                ' Too-old firmware forces the control visible here. The Expert check further down
                ' can still hide it.
                If VersionIsAtLeast(fl.MinVersion) = False Then
                    WinObj.Visible = True
                    WinObj.Enabled = False
                Else
                    WinObj.Enabled = True
                End If
            Else
                WinObj.Enabled = True
            End If
            WinObj.DataBindings.Clear()
            Dim Wbind As New Binding("Value", fl, "ValueProperty", True, DataSourceUpdateMode.OnPropertyChanged)

            WinObj.Maximum = CDec(fl.MaxValue)
            WinObj.Minimum = CDec(fl.MinValue)
            ' The comparison is numeric because Value is an integer here. For example, with range
            ' 0–255, -1 becomes 0 before the binding is added.
            If fl.Value < WinObj.Minimum Or fl.Value > WinObj.Maximum Then
                fl.Value = fl.MinValue
            End If
            ' Made before binding, as in SetCheckboxBinFeature.
            Dim h As IntPtr = WinObj.Handle
            WinObj.DataBindings.Add(Wbind)
            If Not fl.Expert Then
                WinObj.Visible = True
                Return True
            End If
            WinObj.Visible = (ProgramOperation = viewMODES.EXPERT)
            Return (ProgramOperation = viewMODES.EXPERT)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Lists the setting's FeatureList by description, positioned on its current Value, and writes
    ''' each choice back to the setting. Tag holds the setting whose handler is attached, so a
    ''' rebuild for another model detaches it first. Returns True only when the list is shown.
    ''' </summary>
    Public Function InitializeDropCombo(ByRef cb As ComboBox, ByRef fs As FeatureSetting) As Boolean
        Try
            ' AddressOf on the same instance method yields an equal delegate. RemoveHandler can
            ' therefore detach the handler added for the setting stored in Tag, so a reused combo
            ' does not keep writing to an old model.
            If TypeOf cb.Tag Is FeatureSetting Then RemoveHandler cb.SelectedIndexChanged, AddressOf CType(cb.Tag, FeatureSetting).ComboBox_SelectedIndexChanged
            cb.Tag = Nothing
            If fs Is Nothing Then
                cb.Visible = False
                cb.Enabled = False
                Return False
            End If
            ' Filling the list raises the form's own SelectedIndexChanged handlers, which may copy
            ' the first entry into the model, so the value is kept aside first.
            Dim v As String = fs.Value
            cb.DataSource = Nothing
            cb.DisplayMember = "ListedText"
            cb.DataSource = fs.FeatureList
            ' The match ignores case and surrounding spaces. For example, " low" selects an entry
            ' whose Value is "LOW". With no match FindIndex gives -1, which leaves nothing
            ' selected.
            cb.SelectedIndex = fs.FeatureList.FindIndex(Function(s As Setting) s.Value.ToUpper.Trim = v.ToUpper.Trim)
            ' Puts back the value saved before the list was filled, undoing anything the form's
            ' handlers copied in meanwhile.
            fs.ChangeValue(v)
            ' The setting's own handler is attached only after the list and selection are set, so
            ' filling the list does not trigger it.
            AddHandler cb.SelectedIndexChanged, AddressOf fs.ComboBox_SelectedIndexChanged
            cb.Tag = fs
            Dim shown As Boolean = Not fs.Expert Or ProgramOperation = viewMODES.EXPERT
            ' Enabled depends only on firmware version and visibility only on the expert rules. A
            ' visible combo can therefore be greyed out.
            cb.Enabled = VersionIsAtLeast(fs.MinVersion)
            cb.Visible = shown
            Return shown
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Lists the mask's bits by description, checked from its Value, and keeps the mask in step
    ''' with the checks. The same visibility rules as InitializeDropCombo apply.
    ''' </summary>
    Public Sub InitializeCheckedListFeatures(ByRef clb As CheckedListBox, ByRef bm As BinMaskedSetting)
        Try
            ' Detaches the handler of the mask stored in Tag, as InitializeDropCombo does, before
            ' the list is rebuilt.
            If TypeOf clb.Tag Is BinMaskedSetting Then RemoveHandler clb.SelectedValueChanged, AddressOf CType(clb.Tag, BinMaskedSetting).SelectedValueChanged
            clb.Tag = Nothing
            ' Items are cleared before the Nothing check, so an absent mask leaves an empty,
            ' hidden list.
            clb.Items.Clear()
            If bm Is Nothing Then
                clb.Visible = False
                clb.Enabled = False
                Exit Sub
            End If
            clb.DisplayMember = "ListedText"
            ' The items are the BinaryFeature objects themselves, displayed through ListedText, so
            ' each checked entry maps straight to its bit.
            For Each bf As BinaryFeature In bm.BitList
                clb.Items.Add(bf)
            Next
            ' The mask keeps a reference to this list, and UpdateCLB runs before the handler is
            ' attached. Checks set during the refresh therefore do not reach SelectedValueChanged.
            bm.MyCheckListbox = clb
            bm.UpdateCLB()
            AddHandler clb.SelectedValueChanged, AddressOf bm.SelectedValueChanged
            clb.Tag = bm
            clb.Enabled = VersionIsAtLeast(bm.MinVersion)
            clb.Visible = Not bm.Expert Or ProgramOperation = viewMODES.EXPERT
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds Text to the setting's ValueProperty through a four-character mask. A setting that
    ''' needs newer firmware is shown but disabled. The function returns True only when the box is
    ''' visible, and Nothing gives a hidden box and the default False.
    ''' </summary>
    Public Function InitializeHexTextBox(ByRef mtb As System.Windows.Forms.MaskedTextBox, ByRef fl As HexSetting) As Boolean
        Try
            mtb.DataBindings.Clear()
            If Not fl Is Nothing Then
                Dim binder As New Binding("Text", fl, "ValueProperty", True, DataSourceUpdateMode.OnPropertyChanged)
                ' The mask accepts at most four letters or digits and does not restrict them to
                ' hex. It is set only when it differs and before the binding, since setting a
                ' mask may clear the text, which a binding, even a cleared one, writes back.
                If mtb.Mask <> "aaaa" Then mtb.Mask = "aaaa"
                mtb.DataBindings.Add(binder)
                ' The version gate runs after binding, so a disabled box still displays the
                ' current value.
                If fl.MinVersion.Trim.Length > 0 Then
                    If VersionIsAtLeast(fl.MinVersion) = False Then
                        mtb.Visible = True
                        mtb.Enabled = False
                    Else
                        mtb.Enabled = True
                    End If
                Else
                    mtb.Enabled = True
                End If
                If fl.Expert Then
                    mtb.Visible = (ProgramOperation = viewMODES.EXPERT)
                    Return (ProgramOperation = viewMODES.EXPERT)
                Else
                    mtb.Visible = True
                    Return True
                End If
            Else
                mtb.Visible = False
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Binds Text two ways to the feature's ValueProperty. Enabled is set only for non-expert
    ''' features, and an absent feature hides the box.
    ''' </summary>
    Public Sub InitializeTextBox(ByRef mtb As System.Windows.Forms.TextBox, ByRef fl As Feature)
        Try
            mtb.DataBindings.Clear()
            If Not fl Is Nothing Then
                Dim binder As New Binding("Text", fl, "ValueProperty", True, DataSourceUpdateMode.OnPropertyChanged)
                mtb.DataBindings.Add(binder)
                If fl.Expert Then
                    mtb.Visible = (ProgramOperation = viewMODES.EXPERT)
                    mtb.Visible = (ProgramOperation = viewMODES.EXPERT)
                Else
                    mtb.Enabled = True
                    mtb.Visible = True
                End If
            Else
                mtb.Visible = False
                mtb.Visible = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clamps v into the control's range. For example, with range 0–100, 150 stores 100 and -5
    ''' stores 0. The caller's v is not changed.
    ''' </summary>
    Public Sub StoreNumericValue(ByRef nud As System.Windows.Forms.NumericUpDown, ByRef v As Integer)
        Try
            If v >= nud.Minimum And v <= nud.Maximum Then
                nud.Value = v
                Exit Sub
            End If
            If v < nud.Minimum Then
                nud.Value = nud.Minimum
                Exit Sub
            End If
            If v > nud.Maximum Then
                nud.Value = nud.Maximum
                Exit Sub
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Function PositionCombo(ByVal Comb As System.Windows.Forms.ComboBox, ByVal Txt As String) As Integer
        Try
            ' FindString returns the first item that starts with Txt, ignoring case, or -1. For
            ' example, with items 1200, 2400, 4800, Txt "48" selects index 2.
            Dim I As Integer = Comb.FindString(Txt)
            If I < 0 Then
                I = 0
                For N As Integer = 0 To Comb.Items.Count - 1
                    If Comb.Items(N).ToString.StartsWith(Txt) Then
                        I = N
                        Exit For
                    End If
                Next
            End If
            If I < Comb.Items.Count Then
                Comb.SelectedIndex = I
                PositionCombo = Comb.SelectedIndex
                Return I
            Else
                Return -1
            End If

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Replaces up to five occurrences of cS in V with Chr(B), working in place through ByRef. The
    ''' tail is taken from two characters after the match start, so the marker is treated as two
    ''' characters long. For example, V "A^MB", cS "^M" and B 13 give "A" &amp; Chr(13) &amp; "B".
    ''' </summary>
    Public Sub ReplaceControl(ByRef V As String, ByVal cS As String, ByVal B As Integer)
        Dim LP As Integer = 0
        Dim R As String = ""
        Dim S As Integer = InStr(V, cS)
        ' LP caps the work at five replacements. A replacement character that re-creates cS
        ' therefore cannot loop forever.
        While S > 0 And LP < 5
            LP = LP + 1
            Try
                If V.Length > S Then R = Microsoft.VisualBasic.Right(V, (V.Length - (S + 1))) Else R = ""
                V = Microsoft.VisualBasic.Left(V, S - 1) & Chr(B) & R
                S = InStr(V, cS)
            Catch ex As Exception
                ' Any string error ends the loop, leaving V as already changed.
                S = 0
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Slots are used from index 1. The scan stops at the first free slot, so the queue stays
    ''' contiguous and the slot number equals the entry count.
    ''' </summary>
    Public Sub PutInCommandQueue(ByVal Comd As String, ByVal Parm As String)
        Dim Q As Integer = 1
        ' An empty command adds nothing. This is how features with no command drop out of
        ' ReadAllSettings.
        If Comd.Count = 0 Then Exit Sub
        ' When every slot up to maxQUEUE is taken, the scan stops at maxQUEUE and that last entry
        ' is replaced.
        While CommandQueue(Q).EntryInQueue And Q < maxQUEUE
            Q = Q + 1
        End While
        Manager.QueueSize.Text = Str(Q)
        CommandQueue(Q).EntryInQueue = True
        CommandQueue(Q).CommandToSend = Comd
        CommandQueue(Q).ParameterToSend = Parm
    End Sub

    ''' <summary>
    ''' Empties every slot from 1 to maxQUEUE and resets each status, so a fresh batch starts at
    ''' slot 1.
    ''' </summary>
    Public Sub FlushQueue()
        For I As Integer = 1 To maxQUEUE
            CommandQueue(I).EntryInQueue = False
            CommandQueue(I).CommandToSend = ""
            CommandQueue(I).ParameterToSend = ""
            CommandQueue(I).Status = RadioResponses.NothingYet
        Next
        Manager.QueueSize.Text = Str(0)
    End Sub

    ''' <summary>
    ''' Drops the entry in slot 1 by moving every later slot down one. The next command to send is
    ''' always in slot 1.
    ''' </summary>
    Public Sub RemovedFromQueue()
        Dim LastEntry As Integer
        For I As Integer = 1 To maxQUEUE - 1
            CommandQueue(I) = CommandQueue(I + 1)
            ' LastEntry ends as the highest occupied slot after the shift, which is the new queue
            ' length. For example, 3 entries leave 2, and an empty queue shows 0.
            If CommandQueue(I).EntryInQueue Then LastEntry = I
        Next
        ' The top slot has nothing to shift into it, so it is emptied explicitly.
        CommandQueue(maxQUEUE).EntryInQueue = False
        CommandQueue(maxQUEUE).CommandToSend = ""
        CommandQueue(maxQUEUE).ParameterToSend = ""
        CommandQueue(maxQUEUE).Status = RadioResponses.NothingYet
        Manager.QueueSize.Text = Str(LastEntry)
    End Sub

    ''' <summary>
    ''' Returns the receive record NewComms and Lines(0) through Lines(200) to empty. The parsers
    ''' below read these.
    ''' </summary>
    Public Sub ClearMyComData()
        NewComms.InputBytes = ""
        NewComms.TotalLines = 0
        NewComms.TotalBytes = 0
        NewComms.CommandSent = ""
        NewComms.AbortOnErr = False
        NewComms.GotEOL = False
        NewComms.GotRPR = False
        NewComms.Response = RadioResponses.NothingYet
        NewComms.GotPASSprompt = False
        For I As Integer = 0 To 200
            Lines(I) = ""
        Next
    End Sub


    ''' <summary>
    ''' Finds the lines containing ENTRY, takes the entry number from the second word, and passes
    ''' the remainder of the line to ParseRepeaterEntry.
    ''' </summary>
    Public Sub ParseRepeaterTable()
        Dim NumLines As Integer = NewComms.TotalLines
        ' The parsers work only when fewer than 200 lines arrived. This keeps every index inside
        ' the range that ClearMyComData clears.
        If NumLines < 200 Then
            For I As Integer = 1 To NumLines
                Dim TheLineLength As Integer = Len(Lines(I))
                ' Each line is upper-cased and trimmed in place, so later readers of Lines see the
                ' changed text.
                Lines(I) = UCase(Trim(Lines(I)))
                Dim P As Integer = InStr(Lines(I), "ENTRY")
                If P > 0 Then 'we got the line we want
                    Dim LineNumber As Integer = Val(INIsubs.GetWordInString(Lines(I), 2))
                    'shrink line here
                    P = InStr(Lines(I), Str(LineNumber))
                    If Len(Lines(I)) > (P + 2) Then
                        Dim NewLine As String = Right(Lines(I), Len(Lines(I)) - P - 2)
                        ParseRepeaterEntry(LineNumber, NewLine)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Scans for the last lines containing &lt;RPR&gt; and &lt;/RPR&gt;. Between them it reads a
    ''' FROM= line into FromID, then the following line up to &lt;/RPR&gt; into RPRtext. Both
    ''' results are left untouched when no start-before-end pair is found.
    ''' </summary>
    Public Sub ParseRPRresponse(ByRef FromID As Integer, ByRef RPRtext As String)
        Dim RPRstart As Integer = -1
        Dim RPRend As Integer = -1
        Dim NumLines As Integer = NewComms.TotalLines
        If NumLines < 200 Then
            For I As Integer = 1 To NumLines
                Dim TheLineLength As Integer = Len(Lines(I))
                Lines(I) = UCase(Trim(Lines(I)))
                If InStr(Lines(I), "<RPR>") > 0 Then RPRstart = I
                If InStr(Lines(I), "</RPR>") > 0 Then RPRend = I
            Next
            ' RPRstart is at least 1 when found, because the scan starts at 1. The -1 default
            ' fails this test when no start tag exists.
            If RPRstart < RPRend And RPRstart >= 0 Then
                Dim LNumber As Integer = RPRstart + 1
                Dim TheLine As String = Lines(LNumber)
                If InStr(TheLine, "FROM=") > 0 Then 'Got ID
                    Try
                        ' Takes everything after the first '='. For example, "FROM=12" gives 12.
                        ' Text that does not convert leaves FromID unchanged.
                        FromID = Convert.ToInt16(Microsoft.VisualBasic.Right(TheLine, TheLine.Length - InStr(TheLine, "=")))
                    Catch ex As Exception
                    End Try
                End If
                ' This advance happens whether or not the FROM= line was found, so the text is
                ' always taken from two lines after <RPR>.
                LNumber = LNumber + 1 'goto text after <RPR>
                If LNumber <= RPRend Then
                    TheLine = Lines(LNumber)
                    Dim Lstart As Integer = InStr(TheLine, "</RPR>")
                    If Lstart > 0 Then
                        Try
                            If Lstart < TheLine.Length Then
                                ' Keeps only what comes before the closing tag. For example,
                                ' "HELLO</RPR>" gives "HELLO", already upper-cased by the scan.
                                TheLine = Microsoft.VisualBasic.Left(TheLine, Lstart - 1)
                            Else
                                TheLine = ""
                            End If
                        Catch ex As Exception
                            TheLine = ""
                        End Try

                    End If
                End If
                RPRtext = TheLine
            End If
        End If
    End Sub

    ''' <summary>
    ''' The four words are read as FromId, FromMask, ToId and ToMask. Each is left-padded with zeros
    ''' and cut to its last four characters, so "12" becomes "0012" and "123456" becomes "3456".
    ''' </summary>
    Public Sub ParseRepeaterEntry(ByVal Entrynum As Integer, ByVal Entry As String)
        'Parse the line carefully. Each entry may have any amount of whitespace between each value.
        Dim ToId As String = UCase(INIsubs.GetWordInString(Entry, 3))
        Dim ToMask As String = UCase(INIsubs.GetWordInString(Entry, 4))
        Dim FromId As String = UCase(INIsubs.GetWordInString(Entry, 1))
        Dim FromMask As String = UCase(INIsubs.GetWordInString(Entry, 2))
        ' Entry numbers start at 1. A number outside 1 to TotalRepeaterEntries is ignored.
        If Entrynum >= 1 And Entrynum <= TotalRepeaterEntries Then
            ToId = Microsoft.VisualBasic.Right("0000" & Trim(ToId), 4) 'TOID
            FromId = Microsoft.VisualBasic.Right("0000" & Trim(FromId), 4) 'FROMID
            ToMask = Microsoft.VisualBasic.Right("0000" & Trim(ToMask), 4) 'TOID*
            FromMask = Microsoft.VisualBasic.Right("0000" & Trim(FromMask), 4) 'FROMID*
            If Not CurrentRadio.Repeater Is Nothing Then
                If Not CurrentRadio.Repeater.TableEntries Is Nothing Then
                    Dim ItemCounter As Integer = 1
                    ' The entry is found by counting through TableEntries, since the collection is
                    ' walked rather than indexed.
                    For Each TableLine As RepeaterTableLine In CurrentRadio.Repeater.TableEntries
                        If ItemCounter = Entrynum Then
                            TableLine.FromID = FromId
                            TableLine.FromMask = FromMask
                            TableLine.ToID = ToId
                            TableLine.ToMask = ToMask
                        End If
                        ItemCounter = ItemCounter + 1
                    Next
                End If
            End If
        End If

    End Sub

    Public Function IsExpertRepeater() As Boolean
        'Return True if any REPEAT command is non-Zero.
        Try
            If Not CurrentRadio.Repeater Is Nothing Then
                If Not CurrentRadio.Repeater.TableEntries Is Nothing Then
                    ' A disabled repeater reports False before the delay, single-hop and table
                    ' values are looked at.
                    If Not CurrentRadio.RepeterEnabled.Value Then Return False
                    If CurrentRadio.RepeaterDelay.Value > 0 Then Return True 'RPD command
                    If CurrentRadio.SingleHop.Value Then Return True 'SHB command
                    Dim ItemCounter As Integer = 1
                    ' The first field that is not "0000" ends the scan with True. An all-zero
                    ' table reaches the final False.
                    For Each Entry As RepeaterTableLine In CurrentRadio.Repeater.TableEntries
                        If Not Entry.FromID = "0000" Then Return True
                        If Not Entry.FromMask = "0000" Then Return True
                        If Not Entry.ToID = "0000" Then Return True
                        If Not Entry.ToMask = "0000" Then Return True
                    Next
                End If
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Builds the starred form of an ID: wherever the mask digit is "0", the ID digit becomes "*".
    ''' For example, ID "1234" with mask "FF00" gives "12**". Both inputs are first padded or cut to
    ''' four characters.
    ''' </summary>
    Public Function MakeRepeaterEntry(ByVal ID As String, ByVal Mask As String) As String
        Dim V As String = ""
        Dim C As String = ""
        Dim K As Integer = 0
        Try
            ID = Microsoft.VisualBasic.Right("0000" & Trim(ID), 4)
            Mask = Microsoft.VisualBasic.Right("0000" & Trim(Mask), 4)
            V = ""
            For K = 1 To 4
                C = Mid(ID, K, 1)
                If Mid(Mask, K, 1) = "0" Then C = "*"
                V = V & C
            Next K
        Catch ex As Exception
        End Try
        Return V
    End Function

    ''' <summary>
    ''' For lines containing "CH", reads the two characters after it as a channel number. The
    ''' matching Frequency then gets its TX= and RX= values, and its bandwidth is set to unknown.
    ''' Matching here is case sensitive because these lines are not upper-cased.
    ''' </summary>
    Public Sub ParseFrequencies()
        Dim NumLines As Integer = NewComms.TotalLines
        If NumLines < 200 Then
            For I As Integer = 1 To NumLines
                Dim TheLine As String = Lines(I)
                Dim TheLineLength As Integer = Len(TheLine)
                Dim P As Integer = InStr(TheLine, "CH")
                If P > 0 Then '=CH#
                    ' Val reads leading digits only. For example, "CH3 TX=..." gives 3 and "CH12"
                    ' gives 12.
                    Dim FrqNum As Integer = Val(Mid(TheLine, P + 2, 2))
                    Dim Fh As Frequency = Nothing
                    CurrentRadio.GetFrequency(FrqNum, Fh)
                    If Not Fh Is Nothing Then
                        'Got the frequency object.
                        P = InStr(TheLine, "TX=")
                        If P > 0 And P < (TheLineLength - 3) And TheLineLength > 6 Then
                            Dim L As String = Microsoft.VisualBasic.Right(TheLine, TheLineLength - P - 2)
                            ' Text with a decimal point is stored as written. Otherwise it is
                            ' divided by 1,000,000, so "451250000" and "451.25" both give 451.25.
                            If InStr(L, ".") > 0 Then Fh.TXfreq = StringToDouble(L) Else Fh.TXfreq = StringToDouble(L) / 1000000
                            Fh.Bandwidth = Frequency.BANDWIDTHTYPES.UNKNOWN
                        End If
                        P = InStr(TheLine, "RX=")
                        If P > 0 And P < TheLineLength And TheLineLength > 6 Then
                            ' The cut drops the P+2 characters through "RX=", leaving the text
                            ' after it.
                            Dim L As String = Microsoft.VisualBasic.Right(TheLine, TheLineLength - P - 2)
                            If InStr(L, ".") > 0 Then Fh.RXfreq = StringToDouble(L) Else Fh.RXfreq = StringToDouble(L) / 1000000
                            Fh.Bandwidth = Frequency.BANDWIDTHTYPES.UNKNOWN
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order and the first hit wins. "0" anywhere gives False, so "10" is
    ''' False, while "1", "True" and "t" give True. Text with none of these, and Nothing, give
    ''' False.
    ''' </summary>
    Public Function IsTrueOrOne(ByRef s As String) As Boolean
        Try
            If s.Contains("0") Then Return False
            If s.Contains("1") Then Return True
            If s.Contains("T") Then Return True
            If s.Contains("t") Then Return True
            If s.Contains("F") Then Return False
            If s.Contains("F") Then Return False
            Return False
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Maps a Boolean to 1 or 0.
    ''' </summary>
    Public Function IsTrue(ByVal V As Boolean) As Integer
        If V Then Return 1 Else Return 0
    End Function

    ''' <summary>
    ''' Creates a new ToolTip on every call and attaches the help texts to Manager's controls. The
    ''' RepeatEnable text is chosen from ProgramOperation at call time.
    ''' </summary>
    Public Sub LoadToolTips()
        With Manager
            mytip = New ToolTip
            mytip.Active = True
            mytip.SetToolTip(.StatusTextTop, ErrorLog)
            mytip.SetToolTip(.OTABaudList, "Preferred Settings: " & vbCr & "Narrow Band: 4800 2L" & vbCr & "Wide Band: 9600 2L")
            mytip.SetToolTip(.SlotTimeBox, "All radios in your system should have the same SLOTTIME setting.")
            mytip.SetToolTip(.BCLcheck, "Busy Channel Lock-Out stops the transmitter from keying on a busy channel.")
            mytip.SetToolTip(.MyIDBox, "The ID of the radio you are configuring.")
            mytip.SetToolTip(.TOIDbox, "The ID of the other radio this one will send data to.")
            mytip.SetToolTip(.AddrMask, "The Address Mask. **** causes unit to ignore addresses and receive everything.")
            mytip.SetToolTip(.IOModeCombo, "The I/O type on the product. Not all versions support all I/O types.")
            mytip.SetToolTip(.PowerOutputSetting, "Power output setting.  Use a wattmeter to set the desired power level. 100=full power.")
            mytip.SetToolTip(.SerTimeout, "The no-activity time in milliseconds that will cause the transmitter to key and send data in the radio's buffer.")
            mytip.SetToolTip(.GPSmode, "The general operation mode for the -GX product.")
            mytip.SetToolTip(.GroupNum, "Group numbering only supported in firmware C10 and higher.")
            mytip.SetToolTip(.ChannelNumber, "The channel number of the frequency to use.")
            mytip.SetToolTip(.RXallButton, "Radio will receive all messages for any ID.")
            mytip.SetToolTip(.RXmeButton, "Radio will only receive messages sent with a TOID matching this unit's ID.")
            mytip.SetToolTip(.Serial1BaudList, "The Baud Rate of the RS-232 serial port. This must be configured AFTER the GPS mode is programmed if you want to change it from the default baudrate.")
            mytip.SetToolTip(.DiscoverButton, "Begin communications with your product.")
            mytip.SetToolTip(.ReadButton, "Upload into this computer, the configuration settings from your product.")
            mytip.SetToolTip(.StoreAllBut, "Automatically checks every UPDATE chckbox so all parameters may be stored to the radio.")
            If ProgramOperation = viewMODES.BASIC Then
                mytip.SetToolTip(.RepeatEnable, "Enable this unit to be a repeater. It will re-broadcast everything it receives, regardless of ID.")
            Else
                mytip.SetToolTip(.RepeatEnable, "Enable this unit to be a repeater. Configure the IDs to repeat in the table below.")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Splits a starred ID into an ID and a mask, the reverse of MakeRepeaterEntry. For example,
    ''' "12**" gives Id "1200" and Mask "FF00". Only the first four characters are read.
    ''' </summary>
    Public Sub ConvertMask(ByVal S, ByRef Id, ByRef Mask)
        Mask = ""
        Id = ""
        For I As Integer = 1 To 4
            If Mid(S, I, 1) = "*" Then
                Mask = Mask + "0"
                Id = Id + "0"
            Else
                Mask = Mask + "F"
                Id = Id + Mid(S, I, 1)
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Returns 0 both for "0" and for text that is not numeric, so callers cannot tell the two
    ''' apart.
    ''' </summary>
    Public Function StringToDouble(ByRef s As String) As Double
        Dim myValue As Double = 0
        Try
            If IsNumeric(s) Then myValue = Convert.ToDouble(s) : Return myValue
        Catch ex As Exception

        End Try
        Return 0
    End Function
    ''' <summary>
    ''' IsNumeric accepts "12.7", but Convert.ToInt32 on a string rejects decimals. That case is
    ''' caught and returns 0.
    ''' </summary>
    Public Function StringToInt(ByRef s As String) As Integer
        Dim myValue As Integer = 0
        Try
            If IsNumeric(s) Then myValue = Convert.ToInt32(s) : Return myValue
        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Replaces each '*' with '0', upper-cases the text and keeps the last four characters, working
    ''' in place through ByRef. For example, "1*3" becomes "0103". Empty text stays empty, and an
    ''' error sets "0000".
    ''' </summary>
    Public Sub MaskToDecimal(ByRef V As String)
        Try
            Dim W As String = ""
            If V.Length > 0 Then
                V = V.ToUpper
                For I As Integer = 1 To V.Length
                    If Mid(V, I, 1) = "*" Then
                        W = W + "0"
                    Else
                        W = W + Mid(V, I, 1)
                    End If
                Next
                W = "0000" + W
            Else
                V = ""
            End If
            V = Microsoft.VisualBasic.Right(W, 4)
        Catch ex As Exception
            V = "0000"
        End Try
    End Sub

    ''' <summary>
    ''' Parses hexadecimal text through the "&amp;H" prefix. For example, "00FF" gives 255 and "0"
    ''' gives 0. Nothing or blank text returns -1, and text that is not hex returns the default 0.
    ''' </summary>
    Public Function HexAsciiToInt(ByRef S As String) As Integer
        Try
            If S Is Nothing Then Return -1
            ' S is ByRef, so the caller's string comes back trimmed and upper-cased, with leading
            ' zeros removed.
            S = S.Trim.ToUpper
            If S.Length < 1 Then Return -1
            While Microsoft.VisualBasic.Left(S, 1) = "0" And S.Length > 1
                S = Microsoft.VisualBasic.Right(S, S.Length - 1)
            End While
            Dim temp As String = "&H" + S
            Return CInt(temp)
        Catch ex As Exception
        End Try
    End Function
    Public Function IntToHex(ByVal ival As Integer) As String
        Dim buf As String = ""
        ' Zero is handled up front because the loop below would otherwise leave an empty string.
        If ival = 0 Then Return "0"
        Try
            While ival <> 0
                Dim H As Integer = ival Mod 256
                Dim B As Byte = H
                ival = ival \ 256
                ' Every byte below the leading one keeps both its digits, so 261 gives "105".
                If ival <> 0 Then buf = Microsoft.VisualBasic.Right("0" + Microsoft.VisualBasic.Hex(B), 2) + buf Else buf = Microsoft.VisualBasic.Hex(B) + buf
            End While
        Catch ex As Exception
        End Try
        Return buf
    End Function

    ''' <summary>
    ''' Keeps only hex digits and '*', upper-cased, then pads or cuts to the last four. For example,
    ''' "x1a" gives "001A" and "12345" gives "2345".
    ''' </summary>
    Public Function ForceHexString(ByVal S As String) As String
        Dim V As String = ""
        For I As Integer = 1 To Len(S)
            Dim C As Char = Mid(S, I, 1)
            C = UCase(C)
            If InStr("0123456789ABCDEF*", C) > 0 Then V = V & C
        Next I
        V = Microsoft.VisualBasic.Right("0000" & V, 4)
        Return V
    End Function

    ''' <summary>
    ''' True only for exactly 1.
    ''' </summary>
    Public Function IsOne(ByVal I As Integer) As Boolean
        If I = 1 Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Gates are open, returning True, when the port is not connected, when no version is
    ''' displayed, or when MinVer is blank. Only a connected radio with a known version is compared.
    ''' An exception returns the default False.
    ''' </summary>
    Public Function VersionIsAtLeast(ByVal MinVer As String) As Boolean
        Dim CheckedVer As String = ""
        Try
            If Not Manager.MyCommPipe.Connected Then Return True
            CheckedVer = Trim(UCase(Manager.VersionBox.Text))
            If CheckedVer.Trim.Length = 0 Then Return True
            If MinVer.Trim.Length = 0 Then Return True
            Return VersionIsAtLeast(CheckedVer, MinVer)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Compares the leading firmware letter first, then the number after it. For example, C10
    ''' against B20 gives True because C is after B, and B05 against B10 gives False. Val stops at
    ''' the first character that is not a digit, so C05PROD002 compares as C with 5.
    ''' </summary>
    Public Function VersionIsAtLeast(ByRef CheckedVer As String, ByRef MinVer As String) As Boolean
        'This code assumes that the first character is the Firmware letter, and that the
        'rest of the string is a numeric value.
        If Not Manager.MyCommPipe.Connected Then Return True
        ' MinVer is ByRef, so the caller's string is trimmed and upper-cased. CheckedVer is
        ' compared as given.
        MinVer = Trim(MinVer.ToUpper)
        ' Either version of one character or less leaves this True.
        VersionIsAtLeast = True
        If Len(MinVer) > 1 And Len(CheckedVer) > 1 Then
            Dim LetterVersion As Char = Microsoft.VisualBasic.Left(CheckedVer, 1)
            Dim LetterMinVersion As Char = Microsoft.VisualBasic.Left(MinVer, 1)
            Dim NumVersion As Integer
            Try
                NumVersion = Val(Microsoft.VisualBasic.Right(CheckedVer, Len(CheckedVer) - 1))
            Catch ex As Exception
                'This code handles the case that the firmware version is a PROD version.  
                'I.E. C05PROD002
                'In this case, the user can program the radio anyways. Return true and proceed.
                NumVersion = 99
                LetterVersion = "Z"c
            End Try
            Dim NumMinVersion As Integer
            Try
                NumMinVersion = Val(Microsoft.VisualBasic.Right(MinVer, Len(MinVer) - 1))
            Catch ex As Exception
                NumMinVersion = 0
            End Try
            If LetterVersion > LetterMinVersion Then
                Return True 'Instantly true.
            Else
                If LetterVersion = LetterMinVersion And NumVersion >= NumMinVersion Then
                    Return True
                Else
                    Return False
                End If
            End If
        End If
    End Function

End Module
