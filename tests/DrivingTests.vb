''' <summary>
''' Checks how the script's level for a driven vehicle falls while driving, how the gauge and the
''' low-fuel warning react, and how station blips come and go. Each test builds a fresh Play, which
''' resets the shared Host and sets every starting level to 50. It then puts the player in a car
''' placed away from every station and runs frames through the host's DoTick. p.Script(v) reads the
''' script's level for v, on the 0 to 100 scale the refuel tests fill to. Drawn output is read back
''' from Host lists after TickCheck, which stops on the frame that ran the slow checks.
''' </summary>
Public Class DrivingTests
    <Fact>
    Public Sub DrivingBurnsTheShareOfTheRangeCoveredAndNothingWithTheEngineOff()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("asea")
        p.Drive(v)
        Game.LastFrameTime = 1
        v.Speed = 25
        ' 100 calls, each 25 m/s for 4 s: 0.1 km of a 500 km range, 0.02 of the level.
        p.Tick(400)
        ' 100 calls of 0.1 km make 10 km, which is 2 percent of the 500 km range, so the level
        ' falls 2 points from 50 to 48.
        Assert.Equal(48.0F, p.Script(v), 3)
        v.EngineRunning = False
        ' The speed is still 25, but with the engine off another 400 frames leave the level at 48.
        p.Tick(400)
        Assert.Equal(48.0F, p.Script(v), 3)
    End Sub

    <Fact>
    Public Sub ThrottleBasedBurnsByTheThrottle()
        Dim p As New Play("THROTTLEBASED=True")
        Dim v As Vehicle = Play.Car("asea")
        p.Drive(v)
        Game.LastFrameTime = 1
        v.Speed = 25
        ' No throttle input is set, so under THROTTLEBASED the same 400 frames at 25 m/s burn
        ' nothing.
        p.Tick(400)
        Assert.Equal(50.0F, p.Script(v), 3)
        ' At half throttle, 400 frames burn the same 2 points that the speed-based test burned.
        Host.ControlValues(GTA.Control.VehicleAccelerate) = 0.5F
        p.Tick(400)
        Assert.Equal(48.0F, p.Script(v), 3)
    End Sub

    <Fact>
    Public Sub AnElectricCarRegainsChargeWhenBraking()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("iwagen", VehicleClass.SUVs)
        p.Drive(v)
        Game.LastFrameTime = 1
        v.Speed = 25
        p.Tick(4)
        ' While driving on the motor, Charge is above zero and the level drops below 50.
        Assert.True(p.Script.Charge > 0)
        Assert.True(p.Script(v) < 50)
        Dim before As Single = p.Script(v)
        Host.ControlValues(GTA.Control.VehicleBrake) = 1
        p.Tick(4)
        ' Braking turns Charge negative, and the level then rises by 0.025 × 0.7 × 0.25 = 0.004375
        ' points over these four frames.
        Assert.True(p.Script.Charge < 0)
        ' 0.1 km of a 400 km range, 70 percent braked by the motor and 25 percent of it regained.
        Assert.Equal(before + 0.025F * 0.7F * 0.25F, p.Script(v), 4)
    End Sub

    <Fact>
    Public Sub AHybridRunsOnItsBatteryAtMildThrottleAndOnFuelAtFullThrottle()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("dilettante")
        p.Drive(v)
        Game.LastFrameTime = 1
        v.Speed = 90
        ' At 0.3 throttle the primary level holds at 50, and the secondary level pays the 0.04
        ' points instead.
        Host.ControlValues(GTA.Control.VehicleAccelerate) = 0.3F
        p.Tick(4)
        Assert.Equal(50.0F, p.Script(v))
        Assert.Equal(50.0F - 0.04F, p.Script.SecondaryFuel(v), 4)
        ' At full throttle the primary level pays the 0.04, and the secondary level gains a fifth
        ' of it, 0.008.
        Host.ControlValues(GTA.Control.VehicleAccelerate) = 1
        p.Tick(4)
        Assert.Equal(50.0F - 0.04F, p.Script(v), 4)
        Assert.Equal(50.0F - 0.04F + 0.04F * 0.2F, p.Script.SecondaryFuel(v), 4)
    End Sub

    <Fact>
    Public Sub AtLowFuelTheEngineMisfiresUnlessDisabled()
        ' This pair comes after Play's DISABLESPARKEFFECTATLOWFUEL=True, so its SetValue on the
        ' same key overwrites it.
        Dim p As New Play("DISABLESPARKEFFECTATLOWFUEL=False")
        Dim v As Vehicle = Play.Car("asea")
        p.Drive(v)
        p.Tick(800)
        Assert.True(v.EngineRunning)
        ' At 50 the engine runs through 800 frames; at 10 it has stopped within the next 800.
        p.Script(v) = 10
        p.Tick(800)
        Assert.False(v.EngineRunning)
    End Sub

    <Fact>
    Public Sub TheGaugeShowsTheLevelAndTheRangeLeft()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("asea")
        ' Entering between two HUD updates draws nothing until the next one.
        p.Tick(10)
        p.Drive(v)
        Assert.Empty(Host.Texts)
        ' TickCheck runs on until LoopIndex Mod 60 is 2, the frame on which the slow checks drew
        ' the gauge.
        p.TickCheck()
        Assert.Contains(Host.Rectangles, Function(r) r.Size.Width = 90)
        ' A level of 50 on the 500 km FourwheelsRange shows half the range, 250km.
        Assert.Contains(Host.Texts, Function(t) t.Caption = "250km")
        Assert.Empty(Host.HelpTexts)
    End Sub

    <Fact>
    Public Sub TheLowFuelFlagAndWarningAppearAt15AndClearOnceRefilled()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("asea")
        p.Drive(v)
        ' 15 is the highest level that raises the flag; 16 on the next check clears both the flag
        ' and its help text.
        p.Script(v) = 15
        p.TickCheck()
        Assert.True(p.Script.LowFuelFlag)
        Assert.Contains("Low fuel.", Host.HelpTexts)
        Assert.Contains(Host.Rectangles, Function(r) r.Color = p.Script.color3)
        p.Script(v) = 16
        p.TickCheck()
        Assert.False(p.Script.LowFuelFlag)
        Assert.Empty(Host.HelpTexts)
    End Sub

    <Fact>
    Public Sub AnEmptyTankCutsTheEngineButAHybridRunsOnItsBattery()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("asea")
        p.Drive(v)
        p.Script(v) = 0
        p.Tick()
        ' An empty tank stops a plain car's engine on the very next frame.
        Assert.False(v.EngineRunning)
        Dim hybrid As Vehicle = Play.Car("dilettante")
        p.Leave()
        p.Drive(hybrid)
        p.Script(hybrid) = 0
        p.Tick()
        ' At level 0 the hybrid's engine still runs after a frame, unlike the plain car's.
        Assert.True(hybrid.EngineRunning)
    End Sub

    <Fact>
    Public Sub BlipsMarkTheStationsOfTheVehiclesKindGoOnFootAndReturn()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("asea")
        p.Drive(v)
        p.Tick(4)
        ' 27 built-in fuel pumps and 30 custom stations.
        Assert.Equal(57, Host.Blips.Count)
        ' 57 is the 27 GasStations plus the 30 GasStationsCustom that StartTests counts, and -724,
        ' -935 is GasStations(0), the same spot as Play.Pump.
        Assert.Contains(Host.Blips, Function(b) b.Position.X = -724 And b.Position.Y = -935)
        p.Leave()
        ' Going on foot removes every blip within the frame that Leave runs.
        Assert.Empty(Host.Blips)
        Dim ecar As Vehicle = Play.Car("iwagen", VehicleClass.SUVs)
        p.Drive(ecar)
        ' The iwagen SUV gets charger blips in place of the 57 pump blips.
        p.Tick(4)
        ' 8 chargers and 35 custom ones.
        Assert.Equal(43, Host.Blips.Count)
    End Sub

    <Fact>
    Public Sub BlipsBeyondTheFieldsAreKeptAndRemovedToo()
        Dim p As New Play()
        p.Drive(Play.Car("dilettante"))
        p.Tick(4)
        ' A hybrid sees pumps and chargers: 35 built-in and 65 custom stations.
        Assert.Equal(100, Host.Blips.Count)
        p.Leave()
        Assert.Empty(Host.Blips)
    End Sub
End Class
