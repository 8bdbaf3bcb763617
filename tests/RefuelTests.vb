''' <summary>
''' Checks refuelling and charging at stations: the hints, the fill rate, stopping and restarting
''' the engine, billing, and the electric and methanol cases. AtPump places a car at Play.Pump,
''' drives it and runs TickCheck, so the station checks have seen it there. The other tests do the
''' same at other coordinates. Fill follows Game.LastFrameTime: a pump adds 5 level points per
''' second, which is 2.5 per half-second frame. Each test runs one more frame after the fill before
''' reading Game.Player.Money, which Play sets to 1000.
''' </summary>
Public Class RefuelTests
    Private Shared Function AtPump(p As Play, Optional model As String = "asea", Optional type As VehicleClass = VehicleClass.Sedans) As Vehicle
        Dim v As Vehicle = Play.Car(model, type)
        v.Position = Play.Pump
        p.Drive(v)
        p.TickCheck()
        Return v
    End Function

    <Fact>
    Public Sub AtAPumpTheDriverIsToldToHornAndAwayNot()
        Dim p As New Play()
        Dim v As Vehicle = AtPump(p)
        Assert.Contains("Horn to refuel.", Host.HelpTexts)
        ' An empty tank gets the same hint.
        p.Script(v) = 0
        p.TickCheck()
        Assert.Contains("Horn to refuel.", Host.HelpTexts)
        ' Back at the far spot that Play.Car uses, the hint is gone after the next check.
        v.Position = New Vector3(3000, 7000, 30)
        p.TickCheck()
        Assert.DoesNotContain("Horn to refuel.", Host.HelpTexts)
    End Sub

    <Fact>
    Public Sub HintsFollowContextAndCustomKeySettings()
        Dim p As New Play("CONTEXTTOREFUEL=True")
        AtPump(p)
        Assert.Contains("Press ~INPUT_CONTEXT~ to refuel.", Host.HelpTexts)
        ' Each Play has its own settings, so only one of CONTEXTTOREFUEL and ENABLECUSTOMREFUELKEY
        ' is on at a time.
        p = New Play("ENABLECUSTOMREFUELKEY=True")
        AtPump(p)
        Assert.Contains("Press E to refuel.", Host.HelpTexts)
    End Sub

    <Fact>
    Public Sub TheHornRefuelsWithTheEngineOffUntilFullThenThePumpIsPaid()
        Dim p As New Play()
        Dim v As Vehicle = AtPump(p)
        Game.LastFrameTime = 0.5
        ' One horn frame at 0.5 s adds 2.5 points, so 50 becomes 52.5, and the engine stays off
        ' while refuelling.
        p.Horn()
        Assert.True(p.Script.Refueling)
        Assert.False(v.EngineRunning)
        Assert.Equal(52.5F, p.Script(v), 3)
        Assert.Contains("Horn again to stop refueling.", Host.HelpTexts)
        ' 19 more frames add 47.5 and reach exactly 100, which ends the refuel and restarts the
        ' engine.
        p.Tick(19)
        Assert.Equal(100.0F, p.Script(v))
        Assert.False(p.Script.Refueling)
        Assert.True(v.EngineRunning)
        ' The 50 points filled cost 50 of the 1000: 100 for a full tank is 1 per point.
        p.Tick()
        ' Half a tank at 100 for a whole one.
        Assert.Equal(950, Game.Player.Money)
    End Sub

    <Fact>
    Public Sub ASecondPressStopsTheRefuelAndOnlyTheFillIsBilled()
        Dim p As New Play()
        Dim v As Vehicle = AtPump(p)
        Game.LastFrameTime = 0.1F
        ' At 0.1 s a frame fills 0.5 points, and TickCheck runs from 1 to 60 frames, so the fill
        ' is only known to lie in a range.
        p.Horn()
        p.TickCheck()
        p.Horn()
        Assert.False(p.Script.Refueling)
        Assert.True(v.EngineRunning)
        Dim filled As Single = p.Script(v) - 50
        Assert.InRange(filled, 10.0F, 40.0F)
        p.Tick()
        ' The money matches the fill within 1 either side, at 1 per point.
        Assert.InRange(Game.Player.Money, 1000 - CInt(filled) - 1, 1000 - CInt(filled) + 1)
        ' Ten more frames leave the level unchanged, so the second horn did stop the pump.
        p.Tick(10)
        Assert.Equal(50 + filled, p.Script(v))
    End Sub

    <Fact>
    Public Sub WithoutRequiresMoneyRefuellingIsFree()
        Dim p As New Play("REQUIRESMONEY=False")
        Dim v As Vehicle = AtPump(p)
        Game.LastFrameTime = 0.5
        p.Horn()
        ' 25 frames of 2.5 points are more than the 50 needed to fill.
        p.Tick(25)
        Assert.Equal(100.0F, p.Script(v))
        Assert.Equal(1000, Game.Player.Money)
    End Sub

    <Fact>
    Public Sub TheBillStopsAtThePlayersMoney()
        Dim p As New Play()
        Dim v As Vehicle = AtPump(p)
        ' 20 of money buys 20 points at 1 each: the level stops at 70 and refuelling ends with the
        ' money spent.
        Game.Player.Money = 20
        Game.LastFrameTime = 0.5
        p.Horn()
        p.Tick(25)
        Assert.False(p.Script.Refueling)
        Assert.Equal(70.0F, p.Script(v), 2)
        Assert.InRange(Game.Player.Money, 0, 1)
    End Sub

    <Fact>
    Public Sub TheFastKeyFillsAndBillsAtOnceOnlyAtAPump()
        Dim p As New Play()
        Dim away As Vehicle = Play.Car("asea")
        p.Drive(away)
        p.TickCheck()
        ' Away from any pump the O key changes nothing.
        p.Script.DoKeyDown(Keys.O)
        Assert.Equal(50.0F, p.Script(away))
        p.Leave()
        Dim v As Vehicle = AtPump(p)
        ' At the pump the fill to 100 happens inside the key handler, and the 50 points are billed
        ' on the next frame.
        p.Script.DoKeyDown(Keys.O)
        Assert.Equal(100.0F, p.Script(v))
        p.Tick()
        Assert.Equal(950, Game.Player.Money)
    End Sub

    <Fact>
    Public Sub FastChargingFillsByFrameTimeAndIsBilledWhenItStops()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("iwagen", VehicleClass.SUVs)
        v.Position = New Vector3(1170, -317, 30)
        p.Drive(v)
        p.TickCheck()
        Assert.Contains("Horn to fast charge.", Host.HelpTexts)
        ' At 1 s a frame a fast charger adds 100/60 ≈ 1.667 points, so the 50 missing points take
        ' 30 frames, and 30 more after the horn frame end the charge.
        Game.LastFrameTime = 1
        p.Horn()
        Assert.True(p.Script.Recharge(v))
        Assert.True(p.Script.FastCharge(v))
        ' 100 per 60 seconds.
        Assert.Equal(50 + 100.0F / 60, p.Script(v), 3)
        p.Tick(30)
        Assert.False(p.Script.Recharge(v))
        Assert.Equal(100.0F, p.Script(v))
        ' 50 points at 40 for a full battery cost 20.
        p.Tick()
        ' Half a battery at 40 for a whole one.
        Assert.Equal(980, Game.Player.Money)
    End Sub

    <Fact>
    Public Sub SlowChargingFillsByTheInGameHoursPassed()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("iwagen", VehicleClass.SUVs)
        v.Position = New Vector3(21, 545, 30)
        p.Drive(v)
        p.TickCheck()
        p.Horn()
        Assert.True(p.Script.Recharge(v))
        Assert.False(p.Script.FastCharge(v))
        ' While World.CurrentDayTime stays the same, 100 frames add nothing.
        p.Tick(100)
        Assert.Equal(50.0F, p.Script(v))
        ' Sleeping two hours: 100 per 8 hours.
        World.CurrentDayTime = New TimeSpan(14, 0, 0)
        p.Tick()
        ' From the 12:00 start implied by the two hours to 14:00, 2 × 100/8 = 25 points give 75,
        ' and nothing is billed while the charge runs.
        Assert.Equal(75.0F, p.Script(v), 3)
        Assert.Equal(1000, Game.Player.Money)
        ' Six more hours would add 75, so the battery is full and the charge ends; the 50 points
        ' then cost 20.
        World.CurrentDayTime = New TimeSpan(20, 0, 0)
        p.Tick(2)
        Assert.False(p.Script.Recharge(v))
        Assert.Equal(980, Game.Player.Money)
    End Sub

    <Fact>
    Public Sub AMethanolCarRefuelsAtAMethanolStation()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("imorgon")
        v.Position = New Vector3(831, -1028, 30)
        p.Drive(v)
        p.TickCheck()
        Assert.Contains("Horn to refuel methanol tank.", Host.HelpTexts)
        Game.LastFrameTime = 0.5
        ' The methanol hint names its tank, and the horn stops the engine as it does for petrol.
        p.Horn()
        Assert.False(v.EngineRunning)
        p.Tick(25)
        Assert.Equal(100.0F, p.Script(v))
        ' The methanol level fills to 100, the secondary level stays at 50, and 50 points at 150
        ' per tank cost 75.
        Assert.Equal(50.0F, p.Script.SecondaryFuel(v))
        ' Half a tank at 150 for a whole one.
        Assert.Equal(925, Game.Player.Money)
    End Sub

    <Fact>
    Public Sub AHelicopterRefuelsWithTheContextKey()
        Dim p As New Play("CONTEXTTOREFUEL=True")
        ' On foot before any vehicle the key is ignored.
        Host.ControlsJustPressed.Add(GTA.Control.Context)
        ' Tick asserts that no error was recorded, so the press with no vehicle must be ignored
        ' without failing.
        p.Tick()
        Dim v As Vehicle = Play.Car("buzzard", VehicleClass.Helicopters)
        v.Position = New Vector3(-725, -1444, 30)
        p.Drive(v)
        p.TickCheck()
        Assert.Contains("Press ~INPUT_CONTEXT~ to refuel.", Host.HelpTexts)
        ' With the helicopter at its spot, the context control starts a refuel within one frame.
        Host.ControlsJustPressed.Add(GTA.Control.Context)
        p.Tick()
        Assert.True(p.Script.Refueling)
        Assert.True(p.Script(v) > 50)
    End Sub
End Class
