Imports System.Xml

Public Class TrackingTests
    <Fact>
    Public Sub ADrivenVehicleTakesASlotAndALevelWithinTheRandomBounds()
        ' These bounds replace Play's fixed 50-to-50 range, so the new level is drawn between 30
        ' and 40.
        Dim p As New Play("RANDOMFUELMIN=30", "RANDOMFUELMAX=40")
        Dim v As Vehicle = Play.Car("asea")
        p.Drive(v)
        ' The first tracked vehicle takes slot 1, and the script keeps the vehicle's own
        ' FuelLevelMax.
        Assert.Equal(1S, p.Script.VehicleID(v))
        Assert.InRange(p.Script(v), 30.0F, 40.0F)
        Assert.Equal(v.FuelLevelMax, p.Script.FuelLevelMax(v))
    End Sub

    <Fact>
    Public Sub ADisabledTypeIsNotTracked()
        ' With ENABLEFUEL off the asea is never tracked: no SavedVehicles list exists and its
        ' level reads 0.
        Dim p As New Play("ENABLEFUEL=False")
        Dim v As Vehicle = Play.Car("asea")
        p.Drive(v)
        Assert.Null(p.Script.SavedVehicles)
        Assert.Equal(0.0F, p.Script(v))
    End Sub

    <Fact>
    Public Sub TheTwentyFirstVehicleTakesSlotOneAndTheOneItDisplacedIsTrackedAfresh()
        Dim p As New Play()
        Dim first As Vehicle = Play.Car("asea")
        p.Drive(first)
        p.Script(first) = 10
        p.Leave()
        ' Cars 2 to 20 fill slots 2 to 20, so the 21st goes back to slot 1 and displaces the first
        ' car.
        For i As Integer = 2 To 20
            p.Drive(Play.Car("asea"))
            p.Leave()
        Next
        Dim last As Vehicle = Play.Car("asea")
        p.Drive(last)
        Assert.Equal(1S, p.Script.VehicleID(last))
        Assert.Equal(50.0F, p.Script(last))
        Assert.DoesNotContain(first, p.Script.SavedVehicles)
        p.Leave()
        ' Driving the displaced car again takes the next slot, 2, and a fresh 50 in place of its
        ' old 10.
        p.Drive(first)
        Assert.Equal(2S, p.Script.VehicleID(first))
        Assert.Equal(50.0F, p.Script(first))
    End Sub

    <Fact>
    Public Sub ASavedVehicleGetsItsLevelsBackAndIsSavedOnceAtTheFront()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("dilettante", plate:="SAVED")
        Dim doc As New XmlDocument()
        doc.Load(p.SaveFile)
        ' Vehicle1 becomes another car and Vehicle2 this one, so the match must come from model
        ' hash and plate, not from position.
        doc.SelectSingleNode("/Saves/Vehicle1/Model").InnerText = "123"
        doc.SelectSingleNode("/Saves/Vehicle1/Plate").InnerText = "OTHER"
        doc.SelectSingleNode("/Saves/Vehicle2/Model").InnerText = v.Model.Hash.ToString
        doc.SelectSingleNode("/Saves/Vehicle2/Plate").InnerText = "SAVED"
        doc.SelectSingleNode("/Saves/Vehicle2/EnergyLevel1").InnerText = "42.5"
        doc.SelectSingleNode("/Saves/Vehicle2/EnergyLevel2").InnerText = "7"
        doc.Save(p.SaveFile)
        p.Drive(v)
        Assert.Equal(42.5F, p.Script(v))
        Assert.Equal(7.0F, p.Script.SecondaryFuel(v))
        p.Script(v) = 60
        ' After 250 frames a save has run: the match is written to Vehicle1 with its new 60, the
        ' other entry moves to Vehicle2, and only one SAVED entry is left.
        p.Tick(250)
        doc.Load(p.SaveFile)
        Assert.Equal("SAVED", doc.SelectSingleNode("/Saves/Vehicle1/Plate").InnerText)
        Assert.Equal("60", doc.SelectSingleNode("/Saves/Vehicle1/EnergyLevel1").InnerText)
        Assert.Equal("OTHER", doc.SelectSingleNode("/Saves/Vehicle2/Plate").InnerText)
        Assert.Equal(1, doc.SelectNodes("/Saves/*[Plate='SAVED']").Count)
    End Sub

    <Fact>
    Public Sub ANewVehicleIsSavedAtTheFrontAndTheOthersMoveDown()
        Dim p As New Play()
        Dim a As Vehicle = Play.Car("asea", plate:="A")
        p.Drive(a)
        ' A is saved during its 250 frames; B then gets 360 frames, and its save pushes A down to
        ' Vehicle2 with its unchanged 50.
        p.Tick(250)
        p.Leave()
        p.TickCheck()
        p.Drive(Play.Car("asea", plate:="B"))
        p.Tick(360)
        Dim doc As New XmlDocument()
        doc.Load(p.SaveFile)
        Assert.Equal("B", doc.SelectSingleNode("/Saves/Vehicle1/Plate").InnerText)
        Assert.Equal("A", doc.SelectSingleNode("/Saves/Vehicle2/Plate").InnerText)
        Assert.Equal("50", doc.SelectSingleNode("/Saves/Vehicle2/EnergyLevel1").InnerText)
    End Sub

    <Fact>
    Public Sub TheGameTankFollowsTheLevel()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("asea")
        p.Drive(v)
        ' Within four frames the vehicle's own FuelLevel is set from the tracked level of 50.
        p.Tick(4)
        Assert.Equal(32.5F, v.FuelLevel, 3)
    End Sub

    <Fact>
    Public Sub TheJerryCanFillsOnlyWithTheCanTheKeyAndTheCarClose()
        Dim p As New Play()
        Dim v As Vehicle = Play.Car("asea")
        p.Drive(v)
        p.Leave()
        ' Each frame counts as 1 s; holding E without the petrol can adds nothing.
        Game.LastFrameTime = 1
        Host.KeysHeld.Add(Keys.E)
        p.Tick(2)
        Assert.Equal(50.0F, p.Script(v))
        ' With the can, two frames add 10 points, 5 per second.
        Game.Player.Character.Weapons.Give(WeaponHash.PetrolCan, 1, True, True)
        p.Tick(2)
        Assert.Equal(60.0F, p.Script(v), 3)
        ' Releasing E stops the filling.
        Host.KeysHeld.Clear()
        p.Tick(2)
        Assert.Equal(60.0F, p.Script(v), 3)
        Host.KeysHeld.Add(Keys.E)
        ' 100 m from the car at 3000, 7000, the held key fills nothing.
        Game.Player.Character.Position = New Vector3(3100, 7000, 30)
        p.Tick(2)
        Assert.Equal(60.0F, p.Script(v), 3)
    End Sub
End Class
