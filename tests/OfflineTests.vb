Imports WindowsApplication1

''' <summary>
''' The jobs that need no radio: model select, the views, drop-down settings, radio setup files,
''' About and My IP Address.
''' </summary>
Public Class OfflineTests
    ''' <summary>
    ''' Every test starts with the harness running and no link.
    ''' </summary>
    Public Sub New()
        Harness.Start()
        Harness.Disconnect()
    End Sub

    Private Sub PickModel(ByVal model As String)
        OnUi(Sub() M().ModelNumBox.SelectedItem = model)
    End Sub

    <Fact>
    Public Sub ModelSelectRebuildsTheTabs()
        PickModel("RV-M7-GX")
        Assert.Equal("RV-M7-GX", OnUi(Function() CurrentRadio.ModelNumber.Value))
        ' "RV-M7-GX" gives 5 channel nodes and enables GPSmodeGroup, while "RV-M7" gives 6 and
        ' disables it.
        Assert.Equal(5, OnUi(Function() M().FreqTree.Nodes.Count))
        Assert.True(OnUi(Function() M().GPSmodeGroup.Enabled))
        PickModel("RV-M7")
        Assert.Equal(6, OnUi(Function() M().FreqTree.Nodes.Count))
        Assert.False(OnUi(Function() M().GPSmodeGroup.Enabled))
    End Sub

    ' Picks an entry of a tree node's menu, as a click on it does.
    Private Sub PickFromMenu(ByVal node As TreeNode, ByVal item As Integer)
        ' OnItemClicked is protected on ToolStrip, so reflection raises it on the node's
        ' ContextMenuStrip with the item at the given index.
        OnUi(Sub() GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(node.ContextMenuStrip, {New ToolStripItemClickedEventArgs(node.ContextMenuStrip.Items(item))}))
    End Sub

    <Fact>
    Public Sub ExpertViewAddsTheBandwidthNodes()
        PickModel("RV-M7-SM")
        OnUi(Sub() M().ExpertMenuItem.PerformClick())
        Assert.Equal(viewMODES.EXPERT, OnUi(Function() ProgramOperation))
        ' In expert view, the first channel has three child nodes; the third is the bandwidth
        ' node, and basic view takes it away again.
        Assert.Equal(3, OnUi(Function() M().FreqTree.Nodes(0).Nodes.Count))
        ' Narrow is picked on the bandwidth node, once with the RX node still selected.
        Dim channel As TreeNode = OnUi(Function() M().FreqTree.Nodes(0))
        Assert.Equal({"Wide (25kHz)", "Narrow (12.5kHz)"}, OnUi(Function() channel.Nodes(2).ContextMenuStrip.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray))
        Dim rx As String = OnUi(Function() channel.Nodes(0).Text)
        ' With the RX node selected, picking Narrow must leave the RX text as it was; with the
        ' bandwidth node selected, the same pick must set it to "N".
        OnUi(Sub() M().FreqTree.SelectedNode = channel.Nodes(0))
        PickFromMenu(channel.Nodes(2), 1)
        Assert.Equal(rx, OnUi(Function() channel.Nodes(0).Text))
        OnUi(Sub() M().FreqTree.SelectedNode = channel.Nodes(2))
        PickFromMenu(channel.Nodes(2), 1)
        Assert.Equal("N", OnUi(Function() channel.Nodes(2).Text))
        OnUi(Sub() M().BasicMenuItem.PerformClick())
        Assert.Equal(viewMODES.BASIC, OnUi(Function() ProgramOperation))
        Assert.Equal(2, OnUi(Function() M().FreqTree.Nodes(0).Nodes.Count))
    End Sub

    <Fact>
    Public Sub IdLabelsShowAfterARebuildOnAnotherTab()
        PickModel("RV-M7")
        ' The model changes while TabPage2 is showing, so the rebuild happens on a tab other than
        ' the one holding the ID labels.
        OnUi(Sub() M().Interaction.SelectedTab = M().TabPage2)
        PickModel("RV-M7-PT")
        OnUi(Sub() M().Interaction.SelectedTab = M().TabPage1)
        ' And evaluates all three Visible values, and each must be True.
        Assert.True(OnUi(Function() M().MYIDlabel.Visible And M().TOIDlabel.Visible And M().ListenIDlabel.Visible))
        OnUi(Sub() M().Interaction.SelectedTab = M().TabPage2)
        OnUi(Sub() M().DefaultsButton.PerformClick())
        OnUi(Sub() M().Interaction.SelectedTab = M().TabPage1)
        Assert.True(OnUi(Function() M().MYIDlabel.Visible And M().TOIDlabel.Visible And M().ListenIDlabel.Visible))
    End Sub

    <Fact>
    Public Sub EnterFrequencyEditsTheRightClickedNode()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, "freq-" & Harness.Port & ".rdax")
        PickModel("RV-M7-PT")
        ' rx is the second channel's RX node, while the selection is put on a different node, the
        ' first channel's Nodes(1).
        Dim rx As TreeNode = OnUi(Function() M().FreqTree.Nodes(1).Nodes(0))
        OnUi(Sub()
                 M().FreqTree.SelectedNode = M().FreqTree.Nodes(0).Nodes(1)
                 rx.EnsureVisible()
             End Sub)
        Dim at = OnUi(Function() rx.Bounds)
        ' A right press and release 2 pixels inside rx's bounds, followed by item 0 of rx's own
        ' menu, must put rx into label editing.
        Raise(M().FreqTree, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, at.X + 2, at.Y + 2, 0))
        Raise(M().FreqTree, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, at.X + 2, at.Y + 2, 0))
        PickFromMenu(rx, 0)
        Assert.True(OnUi(Function() rx.IsEditing))
        ' Mono keeps the label's edit box out of the tree's Controls.
        OnUi(Sub()
                 ' The edit box is reached through the TreeView's private field edit_text_box, and
                 ' EndEdit(False) then commits "149.125".
                 CType(GetType(TreeView).GetField("edit_text_box", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(M().FreqTree), TextBox).Text = "149.125"
                 rx.EndEdit(False)
             End Sub)
        OnUi(Sub() M().BeginInvoke(New Action(Sub() M().SaveSetupMenuItem.PerformClick())))
        Assert.True(Harness.FileDialog(file, "Save"))
        Assert.True(WaitFor(Function() IO.File.Exists(file)))
        ' Match index 1 is the second RXfreq element in the saved file, which belongs to the
        ' edited second channel.
        Dim rxs = Text.RegularExpressions.Regex.Matches(IO.File.ReadAllText(file), "<RXfreq>([^<]*)</RXfreq>")
        Assert.Equal("149.125", rxs(1).Groups(1).Value)
    End Sub

    <Fact>
    Public Sub IdBoxesTakeHexDigitsAndBackspaceAndDelete()
        ' Back and Delete must go through, while G, which is not a hex digit, must have its key
        ' press suppressed.
        For Each k As Keys In {Keys.Back, Keys.Delete, Keys.G}
            Dim e As New KeyEventArgs(k)
            Raise(M().MyIDBox, "OnKeyDown", e)
            Assert.Equal(k = Keys.G, e.SuppressKeyPress)
        Next
    End Sub

    <Fact>
    Public Sub DropDownShowsTheValueAndWritesTheChoiceBack()
        PickModel("RV-M7")
        ' Index 5 is stored as "5" in BaudRate and ticks Update3; after a rebuild the list shows
        ' "38400", the same text that ATBD 5 gives in ReadWriteTests.
        OnUi(Sub() M().Serial1BaudList.SelectedIndex = 5)
        Assert.Equal("5", OnUi(Function() CurrentRadio.ComPorts(0).BaudRate.Value))
        Assert.True(OnUi(Function() M().Update3.Checked))
        OnUi(Sub() M().BuildFeatureTabs(CurrentRadio))
        Assert.Equal("38400", OnUi(Function() M().Serial1BaudList.Text))
    End Sub

    <Fact>
    Public Sub SetupSavedForOneModelLoadsIntoThatModel()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, "setup-" & Harness.Port & ".rdax")
        PickModel("RV-M7-GX")
        OnUi(Sub()
                 M().MyIDBox.Text = "00AB"
                 M().GPSmode.SelectedIndex = 5
                 M().NMEAListBox.SetItemChecked(3, True)
                 M().NMEAListBox.SelectedIndex = 3
                 M().SlotTimeBox.Value = 250
                 M().IOModeCombo.SelectedIndex = 2
             End Sub)
        ' The setup is saved for RV-M7-GX, and RV-M7 is picked before the load, so the model must
        ' come back from the file.
        SaveSetup(file)
        Reset()
        PickModel("RV-M7")
        LoadSetup(file)
        Assert.True(WaitFor(Function() M().ModelNumBox.Text = "RV-M7-GX"))
        Assert.Equal("00AB", OnUi(Function() CurrentRadio.MyID.Value))
        Assert.Equal("00AB", OnUi(Function() M().MyIDBox.Text))
        Assert.Equal("GPS and Data", OnUi(Function() M().GPSmode.Text))
        Assert.True(OnUi(Function() M().NMEAListBox.GetItemChecked(3)))
        ' 250D is a Decimal because SlotTimeBox.Value is compared as one.
        Assert.Equal(250D, OnUi(Function() M().SlotTimeBox.Value))
        ' A file without a port list, or without the port's flow control, loads the rest.
        Dim xml As String = IO.File.ReadAllText(file)
        ' Each pair is a regex and its replacement: the whole ComPorts element becomes "<ComPorts
        ' />", or the HardwareFlowControl elements are removed. Singleline lets the dot match
        ' across lines.
        For Each cut As String() In {({"<ComPorts>.*</ComPorts>", "<ComPorts />"}), ({"<HardwareFlowControl>.*</HardwareFlowControl>", ""})}
            Reset()
            IO.File.WriteAllText(file, Text.RegularExpressions.Regex.Replace(xml, cut(0), cut(1), Text.RegularExpressions.RegexOptions.Singleline))
            LoadSetup(file)
            Assert.True(WaitFor(Function() M().GPSmode.Text = "GPS and Data"))
        Next
        ' The IOModeCombo choice saved at index 2 must survive the last cut-down load.
        Assert.Equal("RS485 Duplex", OnUi(Function() M().IOModeCombo.Text))
    End Sub

    Private Sub SaveSetup(ByVal file As String)
        ' BeginInvoke lets the UI call return while the save dialog is open, so Harness.FileDialog
        ' can answer it from the test thread.
        OnUi(Sub() M().BeginInvoke(New Action(Sub() M().SaveSetupMenuItem.PerformClick())))
        Assert.True(Harness.FileDialog(file, "Save"))
        Assert.True(WaitFor(Function() IO.File.Exists(file)))
    End Sub

    Private Sub LoadSetup(ByVal file As String)
        OnUi(Sub() M().BeginInvoke(New Action(Sub() M().LoadSetupMenuItem.PerformClick())))
        ' The load is not awaited here, so callers wait on a control value instead.
        Assert.True(Harness.FileDialog(file, "Open"))
    End Sub

    ' Puts back what SetupSavedForOneModelLoadsIntoThatModel saves.
    Private Sub Reset()
        ' Reset clears each value the setup test sets, except MyIDBox. NMEAListBox is moved to
        ' index 0 and back to 3, so index 3 is reselected after its check is cleared.
        OnUi(Sub()
                 M().GPSmode.SelectedIndex = 0
                 M().NMEAListBox.SetItemChecked(3, False)
                 M().NMEAListBox.SelectedIndex = 0
                 M().NMEAListBox.SelectedIndex = 3
                 M().SlotTimeBox.Value = 100
                 M().IOModeCombo.SelectedIndex = 0
             End Sub)
    End Sub

    <Fact>
    Public Sub ASetupThatCannotBeWrittenIsReported()
        PickModel("RV-M7")
        OnUi(Sub() M().BeginInvoke(New Action(Sub() M().SaveSetupMenuItem.PerformClick())))
        ' The file goes under /proc, where a new file cannot be created, so the save must end in a
        ' message containing "could not be saved".
        Assert.True(Harness.FileDialog("/proc/setup.rdax", "Save"))
        Assert.Contains("could not be saved", Harness.Answer("OK"))
    End Sub

    <Fact>
    Public Sub AboutShowsProductAndVersion()
        OnUi(Sub() M().AboutMenuItem.PerformClick())
        ' The first open AboutBox1 is taken, and its first control must carry both the product
        ' name and the version.
        Dim about As Form = OnUi(Function() Application.OpenForms.OfType(Of AboutBox1).First)
        Assert.Contains("Radio Manager", OnUi(Function() about.Controls(0).Text))
        Assert.Contains("Version 1.0.0.0", OnUi(Function() about.Controls(0).Text))
        OnUi(Sub() about.Close())
    End Sub

    <Fact>
    Public Sub MyIpAddressListsTheAddresses()
        OnUi(Sub() M().BeginInvoke(New Action(Sub() M().MyIPAddressMenuItem.PerformClick())))
        ' The message box text must contain "Interface count:", and it is then closed with OK.
        Assert.Contains("Interface count:", Harness.Answer("OK"))
    End Sub
End Class
