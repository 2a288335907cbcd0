''' <summary>
''' Holds one named option whose text Value is chosen from a list of allowed Setting entries.
''' XmlSerializer writes only public members, so only Command and Value round-trip through XML.
''' Expert, Descr, the range fields and FeatureList must be rebuilt in code after loading.
''' </summary>
Public Class FeatureSetting
    Public Command As String = ""
    Public Value As String = ""
    Friend Expert As Boolean = False
    Friend Descr As String = ""
    Friend MaxValue As Double = 0D
    Friend MinValue As Double = 0D
    ''' <summary>
    ''' The allowed choices. Every constructor creates this list, so Add and ChangeValue can use it
    ''' without a null check.
    ''' </summary>
    Friend FeatureList As List(Of Setting)
    Friend MinVersion As String = ""

    Public Sub New()
        FeatureList = New List(Of Setting)
    End Sub
    ''' <summary>
    ''' Any exception during setup is swallowed, so a partly filled object can still be returned.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal DefVal As String, ByVal Exprt As Boolean)
        Try
            FeatureList = New List(Of Setting)
            Command = Cmd
            Value = DefVal
            Expert = Exprt
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only Value is taken from the source. Command, Descr and the list of choices stay as they
    ''' are, and a Nothing source leaves this object unchanged.
    ''' </summary>
    Public Sub Copy(ByRef fs As FeatureSetting)
        Try
            If fs IsNot Nothing Then
                Value = fs.Value
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Looks for a listed Setting whose Value matches V after both sides are trimmed and
    ''' upper-cased, then stores the listed spelling and its description. For example, with "High"
    ''' in the list, an input of " high " sets Value to "High". If nothing matches, it returns False
    ''' and leaves the current value alone. The same happens when V or an entry's Value is Nothing,
    ''' because the exception is caught.
    ''' </summary>
    Public Function ChangeValue(ByRef V As String) As Boolean
        Try

            For Each f As Setting In FeatureList
                If f.Value.ToUpper.Trim = V.ToUpper.Trim Then
                    Me.Value = f.Value
                    Me.Descr = f.Description
                    ' Stops at the first match, so with duplicate values the earlier entry's
                    ' description wins.
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Entries are appended in call order, which is the order ChangeValue searches them.
    ''' </summary>
    Public Sub Add(ByVal val As String, ByVal Descr As String)
        Try
            Dim S As New Setting
            S.Value = val
            S.Description = Descr
            FeatureList.Add(S)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Treats the text as true when its first character appears in "1TtYyOo". InStr returns that
    ''' character's position, and any nonzero position converts to True. So "Yes" gives True, "No"
    ''' gives False and "" gives False. Value must not be Nothing, since the length test sits before
    ''' the Try.
    ''' </summary>
    Public Function IsTrue() As Boolean
        If Me.Value.Count = 0 Then Return False
        Dim ch As String = Me.Value(0)
        Try
            If InStr("1TtYyOo", ch) Then Return True
            Return False
        Catch ex As Exception
        End Try
        Return False
    End Function
    Public ReadOnly Property ListedText() As String
        Get
            Return Descr
        End Get
    End Property
    ''' <summary>
    ''' Event handler for a ComboBox whose items are Setting objects. A selected item of any other
    ''' type is ignored, leaving Value and Descr unchanged.
    ''' </summary>
    Friend Sub ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TypeOf (sender) Is ComboBox Then
            Dim L As ComboBox = CType(sender, ComboBox)
            Try
                If TypeOf (L.SelectedItem) Is Setting Then
                    Dim S As Setting = CType(L.SelectedItem, Setting)
                    Me.Value = S.Value
                    Me.Descr = S.Description
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handler for a CheckedListBox holding Setting items. It writes "1" or "0" into the selected
    ''' item's Value according to that item's current check state.
    ''' </summary>
    Public Sub SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim lastSelectedItem As Integer = 0
            Dim TotalMask As Integer = 0
            If TypeOf (sender) Is CheckedListBox Then
                Dim L As CheckedListBox = CType(sender, CheckedListBox)
                ' Nothing is written while no item is selected (index -1).
                If sender.SelectedIndex <> -1 Then
                    Dim S As Setting = sender.selecteditem
                    Dim idx As Integer = L.SelectedIndex
                    If L.GetItemCheckState(idx) = CheckState.Checked Then
                        S.Value = "1"
                    Else
                        S.Value = "0"
                    End If
                End If
                lastSelectedItem = 0
                For n As Integer = 0 To L.Items.Count - 1
                    Dim S As Setting = CType(L.Items.Item(n), Setting)
                    TotalMask = S.IntegerValue()
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Not serialized, so only the text Value is stored. The getter converts Value through
    ''' StringToInt, and the setter writes the integer's decimal text, so 42 becomes "42".
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Friend Property IntValue() As Integer
        Get
            Return StringToInt(Value)
        End Get
        Set(ByVal x As Integer)
            Value = x.ToString
        End Set
    End Property
End Class

''' <summary>
''' One selectable choice: Value is the text stored when it is chosen, and Description is the text
''' shown. Only Value is public, so only it is written by XmlSerializer.
''' </summary>
Public Class Setting
    Public Value As String = ""
    Friend Description As String = ""

    Public Sub New()
        Me.Value = ""
        Me.Description = ""
    End Sub
    ''' <summary>
    ''' val becomes its decimal text by implicit conversion, so 3 becomes "3". Only val and Descr
    ''' are kept.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String)
        Me.Value = val
        Me.Description = Descr
    End Sub
    ''' <summary>
    ''' Throws if st is Nothing, since there is no check or Try here.
    ''' </summary>
    Public Sub Copy(ByRef st As Setting)
        Me.Value = st.Value
    End Sub

    ''' <summary>
    ''' Behaves like the four-argument constructor; Min and Max are not stored.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef Min As Double, ByRef Max As Double)
        Me.Value = val
        Me.Description = Descr
    End Sub
    ''' <summary>
    ''' Reading gives the Description, while writing replaces Value. Assigning Nothing does nothing.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property ListedText() As String
        Get
            Return Description
        End Get
        Set(ByVal Val As String)
            If Not Val Is Nothing Then
                Me.Value = Val
            End If
        End Set
    End Property
    <Xml.Serialization.XmlIgnore()> _
    Public Property DescriptionText() As String
        Get
            Return Description
        End Get
        Set(ByVal Val As String)
            If Not Val Is Nothing Then
                Me.Value = Val
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads Value with the same first-character rule as FeatureSetting.IsTrue and writes "1" or
    ''' "0". A read followed by a write therefore turns text such as "Yes" into "1".
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property ListedBinaryVal() As Boolean
        Get
            If Me.Value.Count = 0 Then Return False
            Dim ch As String = Me.Value(0)
            Try
                If InStr("1TtYyOo", ch) Then Return True
                Return False
            Catch ex As Exception
            End Try
            Return False
        End Get
        Set(ByVal Val As Boolean)
            If Val Then Value = "1" Else Value = "0"
        End Set
    End Property

    Public Function BinaryValue() As Boolean
        If Me.Value.Count = 0 Then Return False
        Dim ch As String = Me.Value(0)
        Try
            If InStr("1TtYyOo", ch) Then Return True
            Return False
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns 0 for Nothing, empty or non-numeric text. IsNumeric accepts more than
    ''' Convert.ToInt32 parses: "3.7" passes the check, the conversion then throws, and the catch
    ''' yields 0. Surrounding spaces are accepted, so " 12 " gives 12.
    ''' </summary>
    Public Function IntegerValue() As Integer
        Try
            If Me.Value Is Nothing Then Return 0
            If Me.Value.Length = 0 Then Return 0
            If Not IsNumeric(Me.Value) Then Return 0
            Return Convert.ToInt32(Me.Value)
        Catch ex As Exception
        End Try
        Return 0
    End Function

End Class
''' <summary>
''' This class holds hexadecimal values as text strings. Each one
''' also has a minimum and maximum value.
''' </summary>
Public Class HexSetting
    Friend Command As String = ""
    Public Value As String = ""
    ''' <summary>
    ''' No initializer, so MinVal and MaxVal stay Nothing unless the six-argument constructor sets
    ''' them.
    ''' </summary>
    Friend MinVal As String
    Friend MaxVal As String
    Friend Description As String = ""
    Friend Expert As Boolean = False
    ''' <summary>
    ''' Defaults to 4; no constructor here changes it.
    ''' </summary>
    Friend Digits As Integer = 4
    Friend MinVersion As String = ""

    Public Sub New()
        Me.Value = ""
        Me.Description = ""
    End Sub
    Public Sub New(ByVal Cmd As String, ByVal val As String, ByVal exp As Boolean, ByVal Descr As String)
        Me.Value = val
        Me.Description = Descr
        Me.Expert = exp
        Me.Command = Cmd
    End Sub
    Public Sub New(ByVal Cmd As String, ByVal val As String, ByVal exp As Boolean, ByVal Descr As String, ByRef ver As String)
        Me.Value = val
        Me.Description = Descr
        Me.Expert = exp
        Me.Command = Cmd
        Me.MinVersion = ver
    End Sub
    ''' <summary>
    ''' Copies only Value. A Nothing source raises an exception that is caught, leaving this object
    ''' unchanged.
    ''' </summary>
    Public Sub Copy(ByRef inf As HexSetting)
        Try
            Me.Value = inf.Value
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The Integer val is stored as its decimal text by implicit conversion, so 255 becomes "255".
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef Min As String, ByRef Max As String)
        Me.Value = val
        Me.Description = Descr
        Me.Expert = exp
        Me.MinVal = Min
        Me.MaxVal = Max
        Me.Command = Cmd
    End Sub
    <Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property ListedText() As String
        Get
            Return Description
        End Get
    End Property
    ''' <summary>
    ''' Wraps the public Value field as a property for binding. XmlIgnore keeps the text from being
    ''' written twice.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property ValueProperty() As String
        Get
            Return Value
        End Get
        Set(ByVal Val As String)
            Me.Value = Val
        End Set
    End Property
End Class

''' <summary>
''' Option whose value is built from an integer but kept as text. Unlike FeatureSetting, every field
''' except MinVersion is public, so XmlSerializer writes them.
''' </summary>
Public Class Feature
    Public Command As String = ""
    Public Value As String = ""
    Public Expert As Boolean = False
    Public Description As String = ""
    Public MaxValue As Double = 0D
    Public MinValue As Double = 0D
    Friend MinVersion As String = ""

    Public Sub New()
    End Sub
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef version As String)
        Command = Cmd
        Value = val.ToString
        Expert = exp
        Description = Descr
        MaxValue = 0
        MinValue = 0
        MinVersion = version
    End Sub
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String)
        Command = Cmd
        Value = val.ToString
        Expert = exp
        Description = Descr
        MaxValue = 0
        MinValue = 0
    End Sub
    ''' <summary>
    ''' Min is stored in MinValue and Max in MaxValue, and the argument order is Min then Max.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef Min As Double, ByRef Max As Double)
        Command = Cmd
        Value = val.ToString
        Expert = exp
        Description = Descr
        MaxValue = Max
        MinValue = Min
    End Sub

    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef Min As Double, ByRef Max As Double, ByRef version As String)
        Try
            Command = Cmd
            Value = val.ToString
            Expert = exp
            Description = Descr
            MaxValue = Max
            MinValue = Min
            MinVersion = version
        Catch ex As Exception
        End Try
    End Sub
    Public Sub Copy(ByRef ft As Feature)
        Try
            Me.Value = ft.Value
        Catch ex As Exception
        End Try
    End Sub

    <Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property ListedText() As String
        Get
            Return Description
        End Get
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public Property ValueProperty() As String
        Get
            Return Value
        End Get
        Set(ByVal Val As String)
            Me.Value = Val
        End Set
    End Property
    ''' <summary>
    ''' IsNumeric guards the conversion. Int rounds toward negative infinity, so "3.7" gives 3 and
    ''' "-3.7" gives -4. A number too large for Integer throws on return, and the catch gives 0.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property IntegerProperty() As Integer
        Get
            Try
                If IsNumeric(Value) Then
                    Return Int(Value)
                End If
                Return 0
            Catch ex As Exception
            End Try
            Return 0
        End Get
        Set(ByVal Val As Integer)
            Me.Value = Val.ToString
        End Set
    End Property
    ''' <summary>
    ''' Stores the flag as "1" or "0", the same text the binary properties read.
    ''' </summary>
    Friend Sub SetBinaryOneValue(ByRef B As Boolean)
        Try
            If B Then
                Value = "1"
            Else
                Value = "0"
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Turns text into "1" or "0" by its first character, so "True" and "yes" become "1" and
    ''' "false" becomes "0". Empty text leaves Value unchanged. S must not be Nothing, because the
    ''' length test is outside the Try.
    ''' </summary>
    Friend Sub SetBinaryOneValue(ByRef S As String)
        If S.Count = 0 Then Exit Sub
        Dim ch As String = S(0)
        Try
            If InStr("1TtYyOo", ch) Then
                Value = "1"
            Else
                Value = "0"
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' True when Value's first character is in "1TtYyOo", and False when Value is empty. If the
    ''' getter throws, it ends without a Return and so yields False.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property BinaryOneProperty() As Boolean
        Get
            Try
                If Len(Value) > 0 AndAlso InStr("1TtYyOo", Strings.Left(Value, 1)) > 0 Then Return True
                Return False
            Catch ex As Exception
            End Try
        End Get
        Set(ByVal Val As Boolean)
            If Val Then
                Value = "1"
            Else
                Value = "0"
            End If
        End Set
    End Property
    ''' <summary>
    ''' Exact inverse of BinaryOneProperty, for options where checked means "0". An empty Value
    ''' reads as True, and setting True writes "0".
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property BinaryZeroProperty() As Boolean
        Get
            Try
                If Len(Value) > 0 AndAlso InStr("1TtYyOo", Strings.Left(Value, 1)) > 0 Then Return False
                Return True
            Catch ex As Exception
            End Try
        End Get
        Set(ByVal Val As Boolean)
            If Val Then
                Value = "0"
            Else
                Value = "1"
            End If
        End Set
    End Property

End Class

''' <summary>
''' Same shape as Feature, but Value is a real Integer, so no text parsing is needed. Only Value is
''' public and serialized.
''' </summary>
Public Class IntegerFeature
    Friend Command As String = ""
    Public Value As Integer = 0
    Friend Expert As Boolean = False
    Friend Description As String = ""
    Friend MaxValue As Integer = 0
    Friend MinValue As Integer = 0
    Friend MinVersion As String = ""

    Public Sub New()
    End Sub
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String)
        Command = Cmd
        Value = val
        Expert = exp
        Description = Descr
        MaxValue = 0
        MinValue = 0
    End Sub
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef ver As String)
        Command = Cmd
        Value = val
        Expert = exp
        Description = Descr
        MaxValue = 0
        MinValue = 0
        MinVersion = ver
    End Sub
    ''' <summary>
    ''' Exits early for Nothing, so Value is only overwritten from a real source.
    ''' </summary>
    Public Sub Copy(ByRef inf As IntegerFeature)
        Try
            If inf Is Nothing Then Exit Sub
            Me.Value = inf.Value
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' MinVersion is reset to empty here, unlike in the overload that takes ver.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef Min As Integer, ByRef Max As Integer)
        Command = Cmd
        Value = val
        Expert = exp
        Description = Descr
        MaxValue = Max
        MinValue = Min
        MinVersion = ""
    End Sub
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef Min As Integer, ByRef Max As Integer, ByRef ver As String)
        Try
            Command = Cmd
            Value = val
            Expert = exp
            Description = Descr
            MaxValue = Max
            MinValue = Min
            MinVersion = ver
        Catch ex As Exception
        End Try
    End Sub
    <Xml.Serialization.XmlIgnore()> _
    Friend ReadOnly Property ListedText() As String
        Get
            Return Description
        End Get
    End Property
    <Xml.Serialization.XmlIgnore()> _
    Public Property ValueProperty() As Integer
        Get
            Return Value
        End Get
        Set(ByVal Val As Integer)
            Me.Value = Val
        End Set
    End Property

End Class
''' <summary>
''' Option whose Integer Value is a bit mask built from a list of BinaryFeature flags. Each flag
''' owns one bit number. ComputeMask rebuilds Value from the flags, and UpdateCLB pushes their
''' states into MyCheckListbox, so a change to the flags should be followed by both calls.
''' </summary>
Public Class BinMaskedSetting
    Public Command As String = ""
    Public Value As Integer
    Friend Expert As Boolean = False
    Public Descr As String = ""
    Public BitList As List(Of BinaryFeature)
    ''' <summary>
    ''' Assigned from outside; while it is Nothing, UpdateCLB does nothing.
    ''' </summary>
    Friend MyCheckListbox As CheckedListBox
    Friend MinVersion As String = ""

    Public Sub New()
        BitList = New List(Of BinaryFeature)
    End Sub
    Public Sub New(ByVal Cmd As String, ByVal DefVal As Integer, ByVal Exprt As Boolean)
        Try
            BitList = New List(Of BinaryFeature)
            Command = Cmd
            Value = DefVal
            Expert = Exprt
            MinVersion = ""
        Catch ex As Exception
        End Try
    End Sub
    Public Sub New(ByVal Cmd As String, ByVal DefVal As Integer, ByVal Exprt As Boolean, ByRef ver As String)
        Try
            BitList = New List(Of BinaryFeature)
            Command = Cmd
            Value = DefVal
            Expert = Exprt
            MinVersion = ver
        Catch ex As Exception
        End Try
    End Sub
    Public Sub Copy(ByRef inf As BinMaskedSetting)
        Try
            Me.Value = inf.Value
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>Changes the value of a specific bit, 
    ''' Bit # counts start from zero. (bit 0 = LSB, Bit # 15 = MSB)</summary>
    Public Function ChangeValue(ByRef bt As Integer, ByRef V As Boolean) As Boolean
        ' Sets the first flag whose BitNum equals bt, then rebuilds the mask and refreshes the
        ' list box. For bt = 2 and V = True on a mask of 1, Value becomes 5. When no flag owns the
        ' bit, it returns False but still refreshes the list box.
        Try
            For Each f In BitList
                If f.BitNum = bt Then
                    f.Value = V
                    ComputeMask()
                    UpdateCLB()
                    Return True
                End If
            Next
            UpdateCLB()
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Duplicate bit numbers are not rejected, and Value is not recomputed here; it changes only
    ''' when ComputeMask runs.
    ''' </summary>
    Public Sub Add(ByVal btnum As Integer, ByVal val As Boolean, ByVal Descr As String)
        Try
            Dim bf As New BinaryFeature
            bf.BitNum = btnum
            bf.Value = val
            bf.Descr = Descr
            BitList.Add(bf)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Matches list box items to flags by description text, not by bit number, so each flag needs a
    ''' Descr equal to its item's. Items must be BinaryFeature objects; otherwise the cast throws
    ''' and the catch stops the refresh part way.
    ''' </summary>
    Public Sub UpdateCLB()
        Try
            Dim bfIn As BinaryFeature
            Dim LBItem As BinaryFeature
            Dim s As String

            If MyCheckListbox Is Nothing Then Exit Sub
            If BitList Is Nothing Then Exit Sub
            If MyCheckListbox.Items.Count <= 0 Then Exit Sub
            If BitList.Count <= 0 Then Exit Sub
            ' For each item every flag is compared, so if two flags share a description, the later
            ' one in BitList sets the final check state.
            For ch As Integer = 0 To MyCheckListbox.Items.Count - 1
                For Each bfIn In BitList
                    LBItem = MyCheckListbox.Items(ch)
                    s = LBItem.Descr
                    If bfIn.Descr = LBItem.Descr Then
                        If bfIn.Value = True Then
                            MyCheckListbox.SetItemCheckState(ch, CheckState.Checked)
                        Else
                            MyCheckListbox.SetItemCheckState(ch, CheckState.Unchecked)
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
        End Try
    End Sub
    Public ReadOnly Property ListedText() As String
        Get
            Return Descr
        End Get
    End Property

    ''' <summary>
    ''' Handler for the bound CheckedListBox. It writes the selected item's check state into its
    ''' flag, where "1" and "0" convert implicitly to True and False, then rebuilds Value from all
    ''' flags.
    ''' </summary>
    Public Sub SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim lastSelectedItem As Integer = 0
            If TypeOf (sender) Is CheckedListBox Then
                Dim L As CheckedListBox = CType(sender, CheckedListBox)
                If sender.SelectedIndex <> -1 Then
                    Dim S As BinaryFeature = sender.selecteditem
                    Dim idx As Integer = L.SelectedIndex
                    If L.GetItemCheckState(idx) = CheckState.Checked Then
                        S.Value = "1"
                    Else
                        S.Value = "0"
                    End If
                End If
                ComputeMask()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' ORs 2 raised to each set flag's bit number into Value, so flags for bits 0 and 3 give 1 Or 8
    ''' = 9. An exception, such as a bit number too large for Integer, resets Value to 0.
    ''' </summary>
    Private Sub ComputeMask()
        If BitList Is Nothing Then Exit Sub
        ' Starting from zero makes cleared flags drop out of the mask instead of keeping old bits.
        Value = 0
        Try
            For Each b In BitList
                If b.Value Then
                    Value = Value Or 2 ^ b.BitNum
                End If
            Next
        Catch ex As Exception
            Value = 0
        End Try
    End Sub
    ''' <summary>Sets all mask bits based on value. 0 = no features
    ''' </summary>
    Public Sub ChangeValue(ByRef i As Integer)
        ' Decodes an integer mask into the flags. Only bits 0 to 15 are examined, so flags with
        ' other bit numbers keep their state. For i = 5, flags for bits 0 and 2 become True and
        ' the rest False. Value is then rebuilt from the flags, so bits with no flag are dropped:
        ' i = 7 with flags only for bits 0 and 1 leaves Value at 3.
        Try

            If BitList Is Nothing Then Exit Sub
            For n As Integer = 0 To 15
                For Each b As BinaryFeature In BitList
                    If b.BitNum = n Then
                        b.Value = (2 ^ (n) And i) > 0
                    End If
                Next
            Next
            ComputeMask()
            UpdateCLB()
        Catch ex As Exception
        End Try
    End Sub
End Class

''' <summary>
''' One bit of a BinMaskedSetting. BitNum is its position in the mask, and Descr is the text used
''' both for display and for matching list box items in UpdateCLB.
''' </summary>
Public Class BinaryFeature

    Public Command As String = ""
    Public Value As Boolean = False
    Public BitNum As Integer = 0
    Public Expert As Boolean = False
    Public Descr As String = ""
    Friend MinVersion As String = ""

    Public Sub New()
    End Sub
    Public Sub Copy(ByRef inf As BinaryFeature)
        Try
            Me.Value = inf.Value
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' BitNum starts at 0 here; the owner sets it, as BinMaskedSetting.Add does.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Boolean, ByVal exp As Boolean, ByVal Descr As String)
        Command = Cmd
        Value = val
        Expert = exp
        Me.Descr = Descr
        BitNum = 0
    End Sub
    <Xml.Serialization.XmlIgnore()> _
    Public Property ValueProp() As Boolean
        Get
            Return Value
        End Get
        Set(ByVal ValIn As Boolean)
            Me.Value = ValIn
        End Set
    End Property
    ''' <summary>
    ''' Exposes the flag as "1" or "0". On assignment any other text, including "True", is ignored
    ''' and the flag keeps its value.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property CommandProp() As String
        Get
            If Value Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal ValIn As String)
            If ValIn = "0" Then
                Me.Value = False
            End If
            If ValIn = "1" Then
                Me.Value = True
            End If
        End Set
    End Property
    <Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property ListedText() As String
        Get
            Return Descr
        End Get
    End Property
End Class
