''' <summary>
''' Checks the script's key handling: the custom refuel key, the blips toggle, and the coil display,
''' autopilot and remote keys of a raiden. Keys reach the script through DoKeyDown, as when the host
''' raises KeyDown. Frame-driven input such as the horn, the phone control and held keys is set on
''' Host or Game before a Tick. A TickCheck after Drive lets the slow station checks see the car at
''' its position before a key is pressed.
''' </summary>
Public Class KeyTests
    <Fact>
    Public Sub TheCustomKeyStartsAndStopsARefuelAndTheHornDoesNothing()
        Dim p As New Play("ENABLECUSTOMREFUELKEY=True")
        Dim v As Vehicle = Play.Car("asea")
        v.Position = Play.Pump
        p.Drive(v)
        p.TickCheck()
        ' With the custom key on, the horn no longer starts a refuel.
        p.Horn()
        Assert.False(p.Script.Refueling)
        p.Script.DoKeyDown(Keys.E)
        Assert.True(p.Script.Refueling)
        p.Tick(5)
        ' Five refuel frames lift the level above 50; the second E stops the refuel and the engine
        ' is running again.
        p.Script.DoKeyDown(Keys.E)
        Assert.False(p.Script.Refueling)
        Assert.True(v.EngineRunning)
        Assert.True(p.Script(v) > 50)
    End Sub

    <Fact>
    Public Sub TheCustomKeyStartsAndStopsACharge()
        Dim p As New Play("ENABLECUSTOMREFUELKEY=True")
        Dim v As Vehicle = Play.Car("iwagen", VehicleClass.SUVs)
        ' 1170, -317 is the spot where the fast charging test finds a fast charger.
        v.Position = New Vector3(1170, -317, 30)
        p.Drive(v)
        p.TickCheck()
        p.Script.DoKeyDown(Keys.E)
        Assert.True(p.Script.Recharge(v))
        ' E toggles Recharge for an electric car the same way it toggles Refueling for fuel.
        p.Script.DoKeyDown(Keys.E)
        Assert.False(p.Script.Recharge(v))
    End Sub

    <Fact>
    Public Sub TheBlipsKeyRemovesAndRestoresTheBlipsUnlessItIsDisabled()
        Dim p As New Play()
        p.Drive(Play.Car("asea"))
        ' Each B press is followed by four frames before the blips are counted.
        p.Tick(4)
        p.Script.DoKeyDown(Keys.B)
        p.Tick(4)
        Assert.Empty(Host.Blips)
        p.Script.DoKeyDown(Keys.B)
        p.Tick(4)
        Assert.Equal(57, Host.Blips.Count)
        ' A new Play resets Host, so the count below comes only from the second script.
        p = New Play("ENABLETOGGLEBLIPSKEY=False")
        p.Drive(Play.Car("asea"))
        p.Tick(4)
        p.Script.DoKeyDown(Keys.B)
        p.Tick(4)
        Assert.Equal(57, Host.Blips.Count)
    End Sub

    <Fact>
    Public Sub TheCoilDisplayShowsInACoilCarAndItsKeyHidesIt()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("raiden", VehicleClass.Sports)
        p.Drive(v)
        p.Tick()
        Assert.Contains(".\\scripts\\FuelReloaded3\\Images\\Door_closed_fl.png", Host.Textures)
        Assert.Contains(Host.Texts, Function(t) t.Caption = "200km")
        ' R hides the whole display, so no texture is drawn on the next frame.
        p.Script.DoKeyDown(Keys.R)
        p.Tick()
        Assert.Empty(Host.Textures)
        ' The second R shows the display again, now at 23:00 with the front-left door open.
        p.Script.DoKeyDown(Keys.R)
        World.CurrentDayTime = New TimeSpan(23, 0, 0)
        v.OpenDoor(VehicleDoor.FrontLeftDoor, False, True)
        p.Tick()
        Assert.Contains(".\\scripts\\FuelReloaded3\\Images\\Door_open_fl.png", Host.Textures)
        Assert.Contains(".\\scripts\\FuelReloaded3\\Images\\Unlocked.png", Host.Textures)
        Assert.Contains(Host.Texts, Function(t) t.Caption = "Door open")
    End Sub

    <Fact>
    Public Sub TheCoilKeyTurnsAutopilotOnAndOffInTheCarAndRemoteOnFoot()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("raiden", VehicleClass.Sports)
        p.Drive(v)
        ' L in the car switches autopilot on and gives the player the CruiseWithVehicle task at
        ' once, before any frame runs.
        p.Script.DoKeyDown(Keys.L)
        Assert.True(p.Script.AutopilotOn)
        Assert.Equal("CruiseWithVehicle", Game.Player.Character.Task.Current)
        p.Tick()
        Assert.Contains(Host.Texts, Function(t) t.Caption = "Autopilot ON")
        ' A second L clears both the flag and the task.
        p.Script.DoKeyDown(Keys.L)
        Assert.False(p.Script.AutopilotOn)
        Assert.Null(Game.Player.Character.Task.Current)
        p.Leave()
        ' On foot the same key switches the remote mode on instead.
        p.Script.DoKeyDown(Keys.L)
        Assert.True(p.Script.RemoteOn)
        ' Trying to enter the car ends the remote mode on the next frame.
        Game.Player.Character.VehicleTryingToEnter = v
        p.Tick()
        Assert.False(p.Script.RemoteOn)
    End Sub

    <Fact>
    Public Sub OnFootThePhoneOpensTheCoilDisplayOfTheLastCar()
        Dim p As New Play()
        p.Drive(Play.Car("raiden", VehicleClass.Sports))
        p.Leave()
        ' Leaving and then running TickCheck lets the slow checks run on foot before the phone
        ' press.
        p.TickCheck()
        ' The phone control released on a frame opens the on-foot display of the last driven coil
        ' car, captioned Coil.
        Host.ControlsJustReleased.Add(GTA.Control.Phone)
        p.Tick()
        Assert.True(p.Script.ShowOnFootCoilDisplay)
        Assert.Contains(Host.Texts, Function(t) t.Caption = "Coil")
    End Sub
End Class
