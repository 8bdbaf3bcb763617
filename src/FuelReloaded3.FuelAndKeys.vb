Imports System.Windows.Forms
Imports System.Xml
Imports GTA
Imports GTA.Math

Partial Public Class FuelReloaded3
    Inherits Script

    ''' <summary>
    ''' Tracks the vehicle the player sits in. A new enabled vehicle joins SavedVehicles and takes slot
    ''' NextVehicleSlot, whose last vehicle leaves the list, and starts with its saved levels or random
    ''' ones. Until SaveLoadFuel has seen the player in this vehicle, the save file's entries tell
    ''' whether the vehicle is saved there and under which number, before SaveSaves loads it.
    ''' </summary>
    Sub SaveVehicle()
        ' On foot nothing happens. The vehicle tracked is the one the player sits in now, whether
        ' driving or not.
        If Game.Player.Character.IsInVehicle() Then
            Dim v As Vehicle = Game.Player.Character.CurrentVehicle

            ' While no saved entry matches and SavesLoaded is False, the file is read again on
            ' every call. XmlDocument.Load throws if FuelReloaded3.xml is missing from the scripts
            ' folder.
            If Not SavesLoaded And VehicleSaveID = 0 Then
                Dim myXmlDocument As New XmlDocument()
                myXmlDocument.Load(GameDirectory & "\scripts\FuelReloaded3.xml")
                ' If there are several Vehicle1 elements, the last one's values stay; if there are
                ' none, the fields keep what they held. Item returns Nothing for a missing child
                ' element, and reading InnerText from that throws.
                For Each oNode As XmlNode In myXmlDocument.GetElementsByTagName("Vehicle1")
                    model1 = oNode.Item("Model").InnerText
                    plate1 = oNode.Item("Plate").InnerText
                    fuelprimary1 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary1 = oNode.Item("EnergyLevel2").InnerText
                Next
                For Each oNode As XmlNode In myXmlDocument.GetElementsByTagName("Vehicle2")
                    model2 = oNode.Item("Model").InnerText
                    plate2 = oNode.Item("Plate").InnerText
                    fuelprimary2 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary2 = oNode.Item("EnergyLevel2").InnerText
                Next
                For Each oNode As XmlNode In myXmlDocument.GetElementsByTagName("Vehicle3")
                    model3 = oNode.Item("Model").InnerText
                    plate3 = oNode.Item("Plate").InnerText
                    fuelprimary3 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary3 = oNode.Item("EnergyLevel2").InnerText
                Next
                For Each oNode As XmlNode In myXmlDocument.GetElementsByTagName("Vehicle4")
                    model4 = oNode.Item("Model").InnerText
                    plate4 = oNode.Item("Plate").InnerText
                    fuelprimary4 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary4 = oNode.Item("EnergyLevel2").InnerText
                Next
                For Each oNode As XmlNode In myXmlDocument.GetElementsByTagName("Vehicle5")
                    model5 = oNode.Item("Model").InnerText
                    plate5 = oNode.Item("Plate").InnerText
                    fuelprimary5 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary5 = oNode.Item("EnergyLevel2").InnerText
                Next
                ' The model is compared as the decimal text of its hash, together with the plate.
                ' The checks run in order, so when several entries match the highest number wins:
                ' entries 2 and 4 both matching give 4.
                Dim model As String = v.Model.Hash.ToString
                If model = model1 And v.NumberPlate = plate1 Then VehicleSaveID = 1
                If model = model2 And v.NumberPlate = plate2 Then VehicleSaveID = 2
                If model = model3 And v.NumberPlate = plate3 Then VehicleSaveID = 3
                If model = model4 And v.NumberPlate = plate4 Then VehicleSaveID = 4
                If model = model5 And v.NumberPlate = plate5 Then VehicleSaveID = 5
            End If

            If IsVehicleEnabled(v) Then
                If SavedVehicles Is Nothing Then
                    SavedVehicles = New List(Of Vehicle)
                End If
                ' A vehicle already in the list keeps its levels, and only a newly seen one is set
                ' up below.
                If Not SavedVehicles.Contains(v) Then
                    ' The loop walks a copy because removing from SavedVehicles while enumerating
                    ' it would throw. It evicts whichever vehicle holds the slot about to be
                    ' reused.
                    For Each old As Vehicle In SavedVehicles.ToArray()
                        If VehicleID(old) = NextVehicleSlot Then
                            SavedVehicles.Remove(old)
                        End If
                    Next
                    SavedVehicles.Add(v)
                    VehicleID(v) = NextVehicleSlot
                    NextVehicleSlot = NextVehicleSlot + 1
                    ' Slots run from 1 to 20 and wrap: slot 20 is given out, the counter becomes
                    ' 21 and goes back to 1, so the twenty-first new vehicle evicts the one in
                    ' slot 1.
                    If NextVehicleSlot > 20 Then NextVehicleSlot = 1

                    ' The slot keeps nothing of the vehicle that held it before.
                    Dim rnd As New Random()
                    ' Random.Next excludes its upper bound, hence the +1: with 20 and 80 the level
                    ' is any whole number from 20 to 80.
                    Me(v) = rnd.Next(RandomFuelMin, RandomFuelMax + 1)
                    ' Only types 7 and 8 carry a second level, and every other type starts it at
                    ' zero.
                    If VehicleType(v) = 7 Or VehicleType(v) = 8 Then
                        SecondaryFuel(v) = rnd.Next(RandomFuelMin, RandomFuelMax + 1)
                    Else
                        SecondaryFuel(v) = 0
                    End If
                    ' A matched save entry replaces the random levels. A VehicleSaveID of 0 keeps
                    ' them.
                    Select Case VehicleSaveID
                        Case 1
                            ' CSng converts the saved text with the current culture and throws if
                            ' it is not a number.
                            Me(v) = CSng(fuelprimary1) : SecondaryFuel(v) = CSng(fuelsecondary1)
                        Case 2
                            Me(v) = CSng(fuelprimary2) : SecondaryFuel(v) = CSng(fuelsecondary2)
                        Case 3
                            Me(v) = CSng(fuelprimary3) : SecondaryFuel(v) = CSng(fuelsecondary3)
                        Case 4
                            Me(v) = CSng(fuelprimary4) : SecondaryFuel(v) = CSng(fuelsecondary4)
                        Case 5
                            Me(v) = CSng(fuelprimary5) : SecondaryFuel(v) = CSng(fuelsecondary5)
                    End Select
                    ' The game's own tank size is captured here, once, so that SyncGameTank can
                    ' scale the percentage into it.
                    FuelLevelMax(v) = v.FuelLevelMax
                    ' Refuel charges and bills every tracked vehicle whose Recharge is set, so the
                    ' flags and the Summary totals start cleared here.
                    Recharge(v) = False
                    MethanolRecharge(v) = False
                    FastCharge(v) = False
                    Summary(v) = 0
                    SummaryECar(v) = 0
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every fourth tick: burns the level of the tracked vehicle the player drives by the share of
    ''' its range covered since the last call, sets the low-fuel flags, and puts the blips of the
    ''' vehicle's kind of station on the map when they are missing.
    ''' </summary>
    Sub FuelConsumptionAndBlips()
        ' A full throttle burns as much as driving at this speed, in metres a second.
        Const FullThrottleSpeed As Single = 50
        ' Only tracked vehicles burn, so SaveVehicle must have added the vehicle first.
        If Game.Player.Character.IsInVehicle() And SavedVehicles IsNot Nothing Then
            Dim v As Vehicle = Game.Player.Character.CurrentVehicle
            If SavedVehicles.Contains(v) Then

                ' Nothing burns unless the engine runs and the player is the driver, so a
                ' passenger uses nothing. The low-fuel checks below run either way.
                If v.EngineRunning And IsVehicleEnabled(v) And v.GetPedOnSeat(VehicleSeat.Driver) = Game.Player.Character Then
                    Dim range As Single
                    ' Each type number picks the range of a full tank, in kilometres.
                    Select Case VehicleType(v)
                        Case 1
                            range = FourwheelsRange
                        Case 2
                            range = BikeRange
                        Case 3
                            range = PlaneRange
                        Case 4
                            range = HeliRange
                        Case 5
                            range = BoatRange
                        Case 6
                            range = EcarRange
                        Case 7
                            range = HybridRange
                        Case 8
                            range = MethanolRange
                    End Select
                    ' Four frames have passed since the last call. Speed is in metres a second and
                    ' the range in kilometres, and the level is a percentage of a full tank.
                    Dim throttle As Single = Game.GetControlNormal(2, GTA.Control.VehicleAccelerate)
                    ' The distance covers four frames. At 20 m/s with 1/60 s frames it is 20 ×
                    ' 1/60 × 4 / 1000 ≈ 0.00133 km, which on a 400 km range gives a Charge of
                    ' about 0.00033 percent.
                    Dim brake As Single = Game.GetControlNormal(2, GTA.Control.VehicleBrake)
                    Dim km As Single = v.Speed * Game.LastFrameTime * 4 / 1000
                    If ThrottleBased Then
                        ' Throttle mode ignores the real speed. Full throttle at 1/60 s counts as
                        ' 50 × 1/60 × 4 / 1000 ≈ 0.00333 km, about 0.00083 percent of a 400 km
                        ' range, even when the wheels are not turning.
                        Charge = throttle * FullThrottleSpeed * Game.LastFrameTime * 4 / 1000 / range * 100
                    Else
                        Charge = km / range * 100
                    End If

                    ' Charge is also the field the Coil display reads for its power bar, which
                    ' turns green when Charge is zero or negative.
                    If VehicleType(v) = 6 Then
                        ' Braking is done partly by the motor, which regains part of it.
                        If brake > 0 Then
                            ' Braking makes Charge negative, so subtracting it raises the level.
                            ' With both ratios at 50 and the brake fully down, a quarter of the
                            ' distance's share comes back.
                            Charge = -km / range * 100 * brake * EcarElectricToMechanicBrakingRatio / 100 * EcarGainToSpendRatio / 100
                        End If
                        ' The level is clamped to 0..100 whichever way Charge points.
                        Me(v) = System.Math.Max(0, System.Math.Min(100, Me(v) - Charge))
                    ElseIf VehicleType(v) = 7 Or VehicleType(v) = 8 Then
                        ' Mild throttle runs on the battery while it holds enough; otherwise the
                        ' fuel burns and charges the battery with a share of what it burns.
                        If (throttle * 100 < HybridMildToFullAccelerationRatio And SecondaryFuel(v) > HybridPowerAssestModeBatteryLevel) Or Me(v) <= 0 Then
                            ' The battery takes the draw when the throttle percent is below the
                            ' ratio and the battery holds more than the assist level, or when the
                            ' fuel is empty. With a ratio of 30, a throttle of 0.2 (20) runs on
                            ' the battery.
                            SecondaryFuel(v) = System.Math.Max(0, SecondaryFuel(v) - Charge)
                        Else
                            Me(v) = System.Math.Max(0, Me(v) - Charge)
                            ' A ratio of 20 returns a fifth of the burned share to the battery,
                            ' capped at 100.
                            SecondaryFuel(v) = System.Math.Min(100, SecondaryFuel(v) + Charge * HybridFuelToBatteryRatio / 100)
                        End If
                    Else
                        Me(v) = System.Math.Max(0, Me(v) - Charge)
                    End If
                End If

                ' Both flags are recomputed on every call for a tracked vehicle, at 15 or below,
                ' whether anything burned or not.
                LowFuelFlag = Me(v) <= 15
                LowFuelFlagSecondary = SecondaryFuel(v) <= 15
                ' A low tank makes the engine misfire now and then.
                If LowFuelFlag And Not DisableSparkEffectAtLowFuel And VehicleType(v) <> 6 And v.EngineRunning Then
                    ' Random.Next(0, 10) yields 0 to 9, so each call stalls the engine with a one
                    ' in ten chance.
                    If New Random().Next(0, 10) = 0 Then
                        v.EngineRunning = False
                    End If
                End If

                ' Setting BlipLoaded below stops this block from running again while the flag
                ' stays True.
                If BlipsOn And Not BlipLoaded Then
                    Dim stations As New List(Of Vector3)
                    Dim custom As New List(Of Vector3)
                    Select Case VehicleType(v)
                        ' Types 1, 2 and 7 share the gas stations. Type 6 has no case here and
                        ' gets only the charging stations below.
                        Case 1, 2, 7
                            stations.AddRange(GasStations)
                            custom.AddRange(GasStationsCustom)
                        Case 3
                            stations.AddRange(GasStationsPlane)
                            custom.AddRange(GasStationsCustomPlane)
                        Case 4
                            stations.AddRange(GasStationsHeli)
                            custom.AddRange(GasStationsCustomHeli)
                        Case 5
                            stations.AddRange(GasStationsBoat)
                            custom.AddRange(GasStationsCustomBoat)
                        Case 8
                            stations.AddRange(GasStationsMethanol)
                            custom.AddRange(GasStationsCustomMethanol)
                    End Select
                    ' Types 6, 7 and 8 also get charging stations, so a hybrid or a methanol car
                    ' sees both kinds.
                    If VehicleType(v) >= 6 Then
                        stations.AddRange(GasStationsECar)
                        stations.AddRange(GasStationsECarFast)
                        custom.AddRange(GasStationsCustomECar)
                        custom.AddRange(GasStationsCustomECarFast)
                    End If
                    ' The first thirty positions go into the numbered blip fields and the rest
                    ' into SpawnedBlips. For example, 35 stations fill all thirty fields and add
                    ' five to the list. Standard stations are placed before charging ones.
                    For i As Integer = 1 To stations.Count
                        Dim b As Blip = World.CreateBlip(stations(i - 1))
                        Select Case i
                            Case 1 : GasStationBlip1 = b
                            Case 2 : GasStationBlip2 = b
                            Case 3 : GasStationBlip3 = b
                            Case 4 : GasStationBlip4 = b
                            Case 5 : GasStationBlip5 = b
                            Case 6 : GasStationBlip6 = b
                            Case 7 : GasStationBlip7 = b
                            Case 8 : GasStationBlip8 = b
                            Case 9 : GasStationBlip9 = b
                            Case 10 : GasStationBlip10 = b
                            Case 11 : GasStationBlip11 = b
                            Case 12 : GasStationBlip12 = b
                            Case 13 : GasStationBlip13 = b
                            Case 14 : GasStationBlip14 = b
                            Case 15 : GasStationBlip15 = b
                            Case 16 : GasStationBlip16 = b
                            Case 17 : GasStationBlip17 = b
                            Case 18 : GasStationBlip18 = b
                            Case 19 : GasStationBlip19 = b
                            Case 20 : GasStationBlip20 = b
                            Case 21 : GasStationBlip21 = b
                            Case 22 : GasStationBlip22 = b
                            Case 23 : GasStationBlip23 = b
                            Case 24 : GasStationBlip24 = b
                            Case 25 : GasStationBlip25 = b
                            Case 26 : GasStationBlip26 = b
                            Case 27 : GasStationBlip27 = b
                            Case 28 : GasStationBlip28 = b
                            Case 29 : GasStationBlip29 = b
                            Case 30 : GasStationBlip30 = b
                            Case Else : SpawnedBlips.Add(b)
                        End Select
                    Next
                    ' Custom stations are numbered from 1 again into their own thirty fields, and
                    ' any overflow also goes into SpawnedBlips.
                    For i As Integer = 1 To custom.Count
                        Dim b As Blip = World.CreateBlip(custom(i - 1))
                        Select Case i
                            Case 1 : CustomBlip1 = b
                            Case 2 : CustomBlip2 = b
                            Case 3 : CustomBlip3 = b
                            Case 4 : CustomBlip4 = b
                            Case 5 : CustomBlip5 = b
                            Case 6 : CustomBlip6 = b
                            Case 7 : CustomBlip7 = b
                            Case 8 : CustomBlip8 = b
                            Case 9 : CustomBlip9 = b
                            Case 10 : CustomBlip10 = b
                            Case 11 : CustomBlip11 = b
                            Case 12 : CustomBlip12 = b
                            Case 13 : CustomBlip13 = b
                            Case 14 : CustomBlip14 = b
                            Case 15 : CustomBlip15 = b
                            Case 16 : CustomBlip16 = b
                            Case 17 : CustomBlip17 = b
                            Case 18 : CustomBlip18 = b
                            Case 19 : CustomBlip19 = b
                            Case 20 : CustomBlip20 = b
                            Case 21 : CustomBlip21 = b
                            Case 22 : CustomBlip22 = b
                            Case 23 : CustomBlip23 = b
                            Case 24 : CustomBlip24 = b
                            Case 25 : CustomBlip25 = b
                            Case 26 : CustomBlip26 = b
                            Case 27 : CustomBlip27 = b
                            Case 28 : CustomBlip28 = b
                            Case 29 : CustomBlip29 = b
                            Case 30 : CustomBlip30 = b
                            Case Else : SpawnedBlips.Add(b)
                        End Select
                    Next
                    ' AddBlips runs after every field is set, so it sees this run's blips.
                    AddBlips()
                    BlipLoaded = True
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Seconds a pump takes to fill an empty tank of the vehicle's type.
    ''' </summary>
    Function RefuelingTime(vehicle As Vehicle) As Single
        ' Types 1, 6, 7 and 8, and any other number, fall through to the four-wheels time.
        Select Case VehicleType(vehicle)
            Case 2
                Return BikeRefuelingTime
            Case 3
                Return PlaneRefuelingTime
            Case 4
                Return HeliRefuelingTime
            Case 5
                Return BoatRefuelingTime
            Case Else
                Return FourWheelsRefuelingTime
        End Select
    End Function

    ''' <summary>
    ''' What a whole tank of the vehicle's type costs.
    ''' </summary>
    Function FullPrice(vehicle As Vehicle) As Single
        ' Methanol has its own price here. Types 1, 6, 7 and any other number fall through to the
        ' four-wheels price.
        Select Case VehicleType(vehicle)
            Case 2
                Return BikeFullPrice
            Case 3
                Return PlaneFullPrice
            Case 4
                Return HeliFullPrice
            Case 5
                Return BoatFullPrice
            Case 8
                Return MethanolFullPrice
            Case Else
                Return FourwheelsFullPrice
        End Select
    End Function

    ''' <summary>
    ''' Pours amount into the vehicle's level and, with RequiresMoney, adds its cost to sum (whole
    ''' dollars) and sumf (the fraction). Returns True when the tank is full or the bill has reached
    ''' the player's money, which ends the refuel.
    ''' </summary>
    Function AddFuel(vehicle As Vehicle, amount As Single, price As Single) As Boolean
        Dim ended As Boolean = False
        ' The amount is cut to what fills exactly to 100: a level of 98 and an amount of 5 pour 2.
        If Me(vehicle) + amount >= 100 Then
            amount = 100 - Me(vehicle)
            ended = True
        End If
        ' price × amount / 100 is the cost of amount percent when price buys the full 100. For
        ' example, a price of 100, money of 50, sum 49, sumf 0.5 and amount 2 make a bill of 51.5,
        ' so amount drops to (50 − 49.5) × 100 / 100 = 0.5. Max keeps the amount from going
        ' negative once the bill already exceeds the money.
        If RequiresMoney And price > 0 And sum + sumf + price * amount / 100 >= Game.Player.Money Then
            amount = System.Math.Max(0, (Game.Player.Money - sum - sumf) * 100 / price)
            ended = True
        End If
        Me(vehicle) = Me(vehicle) + amount
        If RequiresMoney Then
            ' Int floors, so whole dollars move into sum and the fraction stays in sumf. A sumf of
            ' 0.7 plus 0.6 gives 1.3, so sum grows by 1 and sumf keeps 0.3.
            sumf = sumf + price * amount / 100
            sum = sum + Int(sumf)
            sumf = sumf - Int(sumf)
        End If
        ' The result is True only when one of the two limits above cut the amount.
        Return ended
    End Function

    ''' <summary>
    ''' Fills the last vehicle while a pump refuel runs (Refueling), with its engine off, and
    ''' charges every tracked vehicle on charge: fast ones by the host's frame time, slow ones by the
    ''' in-game hours since dhour.
    ''' </summary>
    Sub Refuel()
        ' Using LastVehicle lets the fill go on after the player gets out.
        Dim v As Vehicle = Game.Player.Character.LastVehicle
        If Refueling And Entity.Exists(v) AndAlso SavedVehicles IsNot Nothing AndAlso SavedVehicles.Contains(v) Then
            ' Types 1 to 5 and 7 fill at a pump. Type 6 has no fuel, and type 8 is filled through
            ' MethanolRefuel.
            If (VehicleType(v) >= 1 And VehicleType(v) <= 5) Or VehicleType(v) = 7 Then
                ' The engine is switched off on every call during the fill, so starting it does
                ' not hold.
                v.EngineRunning = False
                ' Each call pours the frame's share of a full tank. A 20 s refuelling time with
                ' 0.5 s frames pours 2.5 percent a call, so 40 calls fill an empty tank.
                If AddFuel(v, 100 / RefuelingTime(v) * Game.LastFrameTime, FullPrice(v)) Then
                    Refueling = False
                    ' The engine is restarted only once AddFuel reports that the fill has ended.
                    v.EngineRunning = True
                End If
            End If
        End If

        ' These are the hours since the previous call, wrapped over midnight: going from 23.5 to
        ' 0.5 gives −23, plus 24 is 1. dhour moves on every call, so hours spent with no vehicle
        ' on charge are not saved up.
        Dim hours As Single = World.CurrentDayTime.TotalHours - dhour
        If hours < 0 Then hours = hours + 24
        dhour = World.CurrentDayTime.TotalHours
        If SavedVehicles IsNot Nothing Then
            For Each c As Vehicle In SavedVehicles
                If Recharge(c) Then
                    Dim amount As Single
                    If FastCharge(c) Then
                        ' Fast charging runs on frame time in seconds and slow charging on in-game
                        ' hours. A RechargingTime of 8 and 2 elapsed hours give 25 percent.
                        amount = 100 / RechargingFastTime * Game.LastFrameTime
                    Else
                        amount = 100 / RechargingTime * hours
                    End If
                    ' The battery is the level of an electric car and SecondaryFuel of the others.
                    Dim battery As Single = If(VehicleType(c) = 6, Me(c), SecondaryFuel(c))
                    ' The last step stops at 100 and ends the charge.
                    If battery + amount >= 100 Then
                        amount = 100 - battery
                        Recharge(c) = False
                    End If
                    If VehicleType(c) = 6 Then
                        Me(c) = battery + amount
                    Else
                        SecondaryFuel(c) = battery + amount
                    End If
                    If RequiresMoney Then
                        ' Each vehicle's charge bill collects whole dollars in Summary and keeps
                        ' the fraction in SummaryECar. It is priced at EcarFullPrice for every
                        ' type, hybrids included.
                        SummaryECar(c) = SummaryECar(c) + EcarFullPrice * amount / 100
                        Summary(c) = Summary(c) + Int(SummaryECar(c))
                        SummaryECar(c) = SummaryECar(c) - Int(SummaryECar(c))
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills the methanol level of a methanol car at a methanol station while Refueling, as Refuel
    ''' does at a pump.
    ''' </summary>
    Sub MethanolRefuel()
        Dim v As Vehicle = Game.Player.Character.LastVehicle
        If Refueling And Entity.Exists(v) AndAlso SavedVehicles IsNot Nothing AndAlso SavedVehicles.Contains(v) AndAlso VehicleType(v) = 8 Then
            Dim fl As Boolean = False
            ' The car must be within 12 m on the map, height ignored, of a standard or custom
            ' methanol station. Every station is checked.
            For Each pos As Vector3 In GasStationsMethanol
                If v.Position.DistanceTo2D(pos) < 12 Then
                    fl = True
                End If
            Next
            For Each pos As Vector3 In GasStationsCustomMethanol
                If v.Position.DistanceTo2D(pos) < 12 Then
                    fl = True
                End If
            Next
            If fl Then
                v.EngineRunning = False
                ' This is the same fill as at a pump, with the methanol time and price.
                If AddFuel(v, 100 / MethanolRefuelingTime * Game.LastFrameTime, MethanolFullPrice) Then
                    Refueling = False
                    v.EngineRunning = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On foot beside the last vehicle, holding the petrol can and its key, fills the vehicle at
    ''' its type's refuelling rate.
    ''' </summary>
    Sub RefuelWithJerryCan()
        Dim v As Vehicle = Game.Player.Character.LastVehicle
        If Not Game.Player.Character.IsInVehicle() And Entity.Exists(v) AndAlso SavedVehicles IsNot Nothing AndAlso SavedVehicles.Contains(v) Then
            ' The key has to stay held and the player must be within 5 m of the vehicle on the
            ' map. Each call adds one frame's share at the pump rate, takes no money and leaves
            ' Refueling alone.
            If ((VehicleType(v) >= 1 And VehicleType(v) <= 5) Or VehicleType(v) = 7) And Game.Player.Character.Weapons.Current.Hash = WeaponHash.PetrolCan And Game.IsKeyPressed(RefuelWithJerryCanKey) And Game.Player.Character.Position.DistanceTo2D(v.Position) < 5 Then
                Me(v) = System.Math.Min(100, Me(v) + 100 / RefuelingTime(v) * Game.LastFrameTime)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the game's own tank of the tracked vehicle the player sits in at the script's level.
    ''' </summary>
    Sub SyncGameTank()
        If Game.Player.Character.IsInVehicle() And SavedVehicles IsNot Nothing Then
            Dim v As Vehicle = Game.Player.Character.CurrentVehicle
            If SavedVehicles.Contains(v) Then
                ' A level of 50 and a FuelLevelMax of 65 set the game tank to 32.5.
                v.FuelLevel = Me(v) * FuelLevelMax(v) / 100
            End If
        End If
    End Sub

    ''' <summary>
    ''' The host's KeyDown event, reached through MyBase because the Boolean KeyDown shadows it.
    ''' </summary>
    Sub KeyPressed(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Every key is ignored until the settings have loaded.
        If settingsloaded And EnableToggleBlipsKey And e.KeyCode = ToggleBlipsKey Then
            BlipsOn = Not BlipsOn
        End If
        If settingsloaded And Entity.Exists(Game.Player.Character.LastVehicle) Then
            Dim v As Vehicle = Game.Player.Character.LastVehicle
            ' Cyclone counts here, though the Coil display's range readout does not check for it.
            Dim coil As Boolean = v.Model = "raiden" Or v.Model = "taranis" Or v.Model = "cyclone" Or v.Model = CoilModel1 Or v.Model = CoilModel2 Or v.Model = CoilModel3

            If EnableCustomRefuelKey And e.KeyCode = CustomRefuelKey Then
                ' A key press is one press, whenever the horn's KeyDown was last re-armed.
                KeyDown = True
                PressToRefuel()
            End If

            ' This works only for a tracked vehicle, and only while refuelling or while a driver
            ' hint is up. Pouring 100 fills the tank unless RequiresMoney stops the fill at what
            ' the player can pay. The returned flag is not used.
            If EnableFastRefuelKey And e.KeyCode = FastRefuelKey And SavedVehicles IsNot Nothing AndAlso SavedVehicles.Contains(v) Then
                If Refueling Or DriverHintCar Or DriverHintBike Or DriverHintBoat Or DriverHintPlane Or DriverHintHeli Or DriverHintMethanol Then
                    AddFuel(v, 100, FullPrice(v))
                    If Refueling Then
                        Refueling = False
                        v.EngineRunning = True
                    End If
                End If
            End If

            ' The display toggle works only from inside the vehicle.
            If e.KeyCode = ToggleCoilDisplayKey And coil And Game.Player.Character.IsInVehicle(v) Then
                ShowInCarCoilDisplay = Not ShowInCarCoilDisplay
            End If

            ' Inside the car the key toggles autopilot, and outside it toggles RemoteOn, which the
            ' Coil display shows as Remote ON. Turning autopilot off clears all of the character's
            ' tasks, not only the cruise.
            If e.KeyCode = AutopilotKey And coil Then
                If Game.Player.Character.IsInVehicle(v) Then
                    AutopilotOn = Not AutopilotOn
                    If AutopilotOn Then
                        Game.Player.Character.Task.CruiseWithVehicle(v, 20)
                    Else
                        Game.Player.Character.Task.ClearAll()
                    End If
                Else
                    RemoteOn = Not RemoteOn
                End If
            End If
        End If
    End Sub

End Class
