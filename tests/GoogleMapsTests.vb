Imports GoogleMaps
Imports Xunit

Public Class GoogleMapsTests
    Public Sub New()
        ' Runs before every test; the server starts only on the first call, and GOOGLE_MAPS_URL
        ' then points at it.
        StandInServer.EnsureStarted()
    End Sub

    <Fact>
    Public Sub GetResponseGeocodesThroughTheServer()
        Dim address = "100 Sample St. Springfield, ST 00001"
        Dim location = GoogleAPI.GetResponse(GoogleAPI._apiKey, address).results.Single().geometry.location
        ' The server places this address at ZIP 1 → lat 30 + 1/5000 = 30.0002 and house 100 → lng
        ' -100 + 100/2000 = -99.95, and both must survive the JSON round trip exactly.
        Assert.Equal(GoogleServer.Server.Locate(address), {location.Lat, location.Lng})
        Assert.Empty(GoogleAPI.GetResponse(GoogleAPI._apiKey, "Springfield").results)
        Assert.Null(GoogleAPI.GetResponse(GoogleAPI._apiKey, ""))
    End Sub

    <Fact>
    Public Sub RegistryKeyRoundTrips()
        Dim name = "Test" & Guid.NewGuid().ToString("N")
        GoogleAPI.CreateRegisteryKey(name, "stored")
        Assert.Equal("stored", GoogleAPI.ReadMachineKey(name))
        Assert.Null(GoogleAPI.ReadMachineKey(name & "Missing"))
    End Sub

    <Fact>
    Public Sub AddressSelectorListsRowsAndRefusesUnlocatedTicks()
        Using selector As New AddressSelector("100 Sample St. Springfield, ST 00001" & vbNewLine & vbNewLine & "Nowhere")
            selector.Show()
            Assert.Equal(2, selector.lvAddresses.Items.Count)
            selector.lvAddresses.Items(1).Checked = True
            ' Nowhere has no house number or ZIP, so it cannot be located and the tick is undone.
            Assert.False(selector.lvAddresses.Items(1).Checked)
            selector.cmdOK.PerformClick()
            Assert.Equal("", selector.GetSelectedAddresses())
        End Using
    End Sub
End Class
