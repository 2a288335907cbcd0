''' <summary>
''' Checks startup and discovery: starting the harness must write the config file and fill the model
''' list and frequency tree. Discovery must show the radio's serial and model before disconnecting.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartShowsModelsAndWritesManagerIni()
        Harness.Start()
        Assert.True(IO.File.Exists(Harness.ConfigFile))
        Dim models As String() = OnUi(Function() M().ModelNumBox.Items.Cast(Of String).ToArray)
        Assert.Equal({"RV-M7", "RV-M7-GX", "RV-M7-SM", "RV-M8", "RV-M7-PL", "RV-M7-PT"}, models)
        Assert.True(OnUi(Function() M().FreqTree.Nodes.Count) = 6)
    End Sub

    <Fact>
    Public Sub DiscoverShowsModelSerialAndVersion()
        Assert.True(Harness.Discover())
        Assert.Equal("10042", OnUi(Function() M().SerialBox.Text))
        Assert.Equal("RV-M7", OnUi(Function() M().ModelNumBox.Text))
        Harness.Disconnect()
    End Sub
End Class
