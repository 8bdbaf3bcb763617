''' <summary>
''' Checks the first DoTick that Play's constructor runs: it loads the ini SETTINGS into the
''' script's fields and builds the station lists, retries the load after a bad value, and cleans up
''' on Abort.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub SettingsLoadIntoTheFieldsAndTheStationListsAreBuilt()
        Dim p As New Play()
        Assert.True(p.Script.settingsloaded)
        Assert.Equal(500.0F, p.Script.FourwheelsRange)
        Assert.Equal(Keys.O, p.Script.FastRefuelKey)
        Assert.Equal(0.34F, p.Script.DistanceLeftTextSize, 3)
        ' 27 built-in pumps and 30 custom ones make the 57 blips that the driving tests count.
        Assert.Equal(27, p.Script.GasStations.Count)
        Assert.Equal(New Vector3(-724, -935, 30), p.Script.GasStations(0))
        Assert.Equal(30, p.Script.GasStationsCustom.Count)
        Assert.Equal(25, p.Script.GasStationsCustomECarFast.Count)
    End Sub

    <Fact>
    Public Sub ABadNumberLeavesTheSettingsUnloadedAndTheNextTickTriesAgain()
        Dim p As New Play("FOURWHEELSRANGE=far")
        Assert.False(p.Script.settingsloaded)
        ' The host stub records the FormatException and aborts the script, so any later DoTick
        ' returns at once.
        Assert.IsType(Of FormatException)(Host.Errors(0))
        ' The host aborts a script whose tick throws; its tick handler still retries the load.
        p.Script.Settings.SetValue("SETTINGS", "FOURWHEELSRANGE", "500")
        p.Script.Update(p.Script, EventArgs.Empty)
        Assert.True(p.Script.settingsloaded)
        Assert.Equal(500.0F, p.Script.FourwheelsRange)
    End Sub

    <Fact>
    Public Sub AbortingFillsTheGameTankAndRemovesTheBlips()
        Dim p As New Play()
        ' After 120 frames on foot, an abort with no tracked vehicle must record no error.
        p.Tick(120)
        p.Script.Abort()
        Assert.Empty(Host.Errors)
        p = New Play()
        Dim v As Vehicle = Play.Car("asea")
        p.Drive(v)
        p.Tick(4)
        Assert.NotEmpty(Host.Blips)
        v.FuelLevel = 10
        ' Abort gives the vehicle its full game tank back and removes the blips.
        p.Script.Abort()
        Assert.Empty(Host.Blips)
        Assert.Equal(v.FuelLevelMax, v.FuelLevel)
        Assert.Empty(Host.Errors)
    End Sub
End Class
