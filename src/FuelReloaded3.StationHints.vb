' Raises and lowers refuel and recharge hint flags by measuring the player's horizontal distance
' to lists of station positions. IsInStation only sets DriverHint fields to True, and
' IsNotInStation only sets them to False, so each flag's state comes from both methods together.
' Both do nothing while the player is on foot or Refueling is true. VehicleType picks which
' station lists apply, and types 7 and 8 also check the charger lists. Each type uses the same
' radius in both methods, and a speed of 2.0 separates setting from clearing.
Imports GTA
Imports GTA.Math

Partial Public Class FuelReloaded3
Inherits Script

    ''' <summary>
    ''' Sets hint flags but never clears one, so a flag stays true until IsNotInStation clears it.
    ''' Both must run each tick for the hints to follow the player. Nothing is set on foot, while
    ''' Refueling, at speed 2.0 or more, or when the player is not in the driver seat.
    ''' </summary>
    Public Sub IsInStation()
        ' Every check below reads LastVehicle, so this guard keeps them from running while the
        ' player is on foot. A flag set earlier is therefore neither raised nor cleared until the
        ' player is back in a vehicle.
        If Game.Player.Character.IsInVehicle = True Then
            ' VB's And does not short-circuit, so all three conditions are evaluated even when
            ' Refueling is true. The strict < 2.0 mirrors the >= 2.0 reset in IsNotInStation: at
            ' 1.9 flags can be set, while at exactly 2.0 nothing is set here and everything is
            ' cleared there.
            If Refueling = False And Game.Player.Character.LastVehicle.Speed < 2.0F And Game.Player.Character.LastVehicle.GetPedOnSeat(VehicleSeat.Driver) = Game.Player.Character Then
                ' The blocks are separate Ifs rather than ElseIf, so VehicleType is called once
                ' per block on every tick, and each block only acts when its own code matches.
                If VehicleType(Game.Player.Character.LastVehicle) = 1 Then
                    ' The loop does not stop at the first hit. Every station within range sets the
                    ' same flag to True again, so the result is the same as stopping early. The
                    ' only cost is scanning the whole list each tick.
                    For Each pos As Vector3 In GasStations
                        ' DistanceTo2D ignores height, so a vehicle directly above or below a pump
                        ' also counts. The test is strict: a pump 11.9 away raises the hint, and
                        ' one exactly 12.0 away does not.
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            DriverHintCar = True
                        End If
                    Next
                    ' The custom list is checked with the same radius and feeds the same flag, so
                    ' built-in and custom pumps are interchangeable here.
                    For Each pos As Vector3 In GasStationsCustom
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            DriverHintCar = True
                        End If
                    Next
                End If

                ' For type 6, every charger hit is also gated on Recharge returning False, so no
                ' charger flag is raised while Recharge is True. IsNotInStation does not look at
                ' Recharge, so a flag raised earlier stays set after Recharge turns True. It is
                ' cleared only by leaving every charger's range or by moving at 2.0 or more.
                If VehicleType(Game.Player.Character.LastVehicle) = 6 Then
                    ' The ECar and CustomECar lists raise DriverHintEcarHybrid, and the ECarFast
                    ' lists raise DriverHintEcar. Standing within 12 of one charger of each kind
                    ' raises both flags in the same tick.
                    For Each pos As Vector3 In GasStationsECar
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            ' Recharge is called again for each charger in range, not once per
                            ' tick.
                            If Recharge(Game.Player.Character.LastVehicle) = False Then
                                DriverHintEcarHybrid = True
                            End If
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsECarFast
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            If Recharge(Game.Player.Character.LastVehicle) = False Then
                                DriverHintEcar = True
                            End If
                        End If
                    Next
                    ' Custom chargers follow the same split as the built-in ones: this list feeds
                    ' the hybrid flag, and the fast list below feeds DriverHintEcar.
                    For Each pos As Vector3 In GasStationsCustomECar
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            If Recharge(Game.Player.Character.LastVehicle) = False Then
                                DriverHintEcarHybrid = True
                            End If
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomECarFast
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            If Recharge(Game.Player.Character.LastVehicle) = False Then
                                DriverHintEcar = True
                            End If
                        End If
                    Next
                End If

                ' Uses the same pumps and 12 radius as type 1 but raises DriverHintBike instead
                ' of DriverHintCar.
                If VehicleType(Game.Player.Character.LastVehicle) = 2 Then
                    For Each pos As Vector3 In GasStations
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            DriverHintBike = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustom
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            DriverHintBike = True
                        End If
                    Next
                End If

                ' Type 3 uses the plane lists with a wider 40 radius. A hint is raised only when
                ' IsOnAllWheels is also true.
                If VehicleType(Game.Player.Character.LastVehicle) = 3 Then
                    For Each pos As Vector3 In GasStationsPlane
                        ' IsOnAllWheels is required here but not in IsNotInStation. Lifting off
                        ' within 40 of a plane station therefore leaves DriverHintPlane set until
                        ' the speed reaches 2.0.
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 40 And Game.Player.Character.LastVehicle.IsOnAllWheels = True Then
                            DriverHintPlane = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomPlane
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 40 And Game.Player.Character.LastVehicle.IsOnAllWheels = True Then
                            DriverHintPlane = True
                        End If
                    Next
                End If

                ' Type 4 uses the heli lists with a radius of 20. Like planes, it also requires
                ' IsOnAllWheels, and again only when setting the flag.
                If VehicleType(Game.Player.Character.LastVehicle) = 4 Then
                    For Each pos As Vector3 In GasStationsHeli
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 20 And Game.Player.Character.LastVehicle.IsOnAllWheels = True Then
                            DriverHintHeli = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomHeli
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 20 And Game.Player.Character.LastVehicle.IsOnAllWheels = True Then
                            DriverHintHeli = True
                        End If
                    Next
                End If

                ' Type 5 uses the boat lists with a radius of 25 and has no IsOnAllWheels check.
                If VehicleType(Game.Player.Character.LastVehicle) = 5 Then
                    For Each pos As Vector3 In GasStationsBoat
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 25 Then
                            DriverHintBoat = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomBoat
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 25 Then
                            DriverHintBoat = True
                        End If
                    Next
                End If

                ' Type 7 checks both fuel pumps and chargers, so it can raise DriverHintCar and
                ' a charger flag at the same time.
                If VehicleType(Game.Player.Character.LastVehicle) = 7 Then
                    ' These two loops repeat the type 1 pump test exactly, with the same lists,
                    ' radius and flag.
                    For Each pos As Vector3 In GasStations
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            DriverHintCar = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustom
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            DriverHintCar = True
                        End If
                    Next
                    ' The four charger loops for type 7 are identical to the type 6 block,
                    ' including the Recharge gate on each hit.
                    For Each pos As Vector3 In GasStationsECar
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            If Recharge(Game.Player.Character.LastVehicle) = False Then
                                DriverHintEcarHybrid = True
                            End If
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsECarFast
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            If Recharge(Game.Player.Character.LastVehicle) = False Then
                                DriverHintEcar = True
                            End If
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomECar
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            If Recharge(Game.Player.Character.LastVehicle) = False Then
                                DriverHintEcarHybrid = True
                            End If
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomECarFast
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            If Recharge(Game.Player.Character.LastVehicle) = False Then
                                DriverHintEcar = True
                            End If
                        End If
                    Next
                End If

                ' Type 8 swaps the fuel pumps for the methanol lists, but checks chargers just
                ' like types 6 and 7. It can therefore hold DriverHintMethanol and a charger flag
                ' at once.
                If VehicleType(Game.Player.Character.LastVehicle) = 8 Then
                    ' Methanol stations use the same radius of 12 as ordinary pumps and have no
                    ' Recharge gate.
                    For Each pos As Vector3 In GasStationsMethanol
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            DriverHintMethanol = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomMethanol
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            DriverHintMethanol = True
                        End If
                    Next
                    ' The charger loops here are identical to those for types 6 and 7.
                    For Each pos As Vector3 In GasStationsECar
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            If Recharge(Game.Player.Character.LastVehicle) = False Then
                                DriverHintEcarHybrid = True
                            End If
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsECarFast
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            If Recharge(Game.Player.Character.LastVehicle) = False Then
                                DriverHintEcar = True
                            End If
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomECar
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            If Recharge(Game.Player.Character.LastVehicle) = False Then
                                DriverHintEcarHybrid = True
                            End If
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomECarFast
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            If Recharge(Game.Player.Character.LastVehicle) = False Then
                                DriverHintEcar = True
                            End If
                        End If
                    Next
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears a type's hint flags once no matching station is within range, and clears all of them
    ''' once the vehicle reaches speed 2.0. It has no driver-seat check, so moving to a passenger
    ''' seat inside a station keeps the flags until the player leaves or the vehicle speeds up.
    ''' </summary>
    Public Sub IsNotInStation()
        If Game.Player.Character.IsInVehicle = True Then
            ' While Refueling is true this method does nothing, so hints raised before refueling
            ' started survive even if the player drifts out of range or the vehicle moves.
            If Refueling = False Then
                ' fl means "some matching station is within range". It is reset at the start of
                ' each block, so a hit counted for one list group never keeps another group's flag
                ' alive.
                Dim fl As Boolean = False
                ' Each block clears only the flags of the current vehicle's type. For example,
                ' suppose the player leaves a car at a pump with DriverHintCar set and then boards
                ' a boat (type 5). Only DriverHintBoat is re-evaluated, so DriverHintCar stays
                ' True until the boat reaches speed 2.0.
                If VehicleType(Game.Player.Character.LastVehicle) = 1 Then
                    fl = False
                    For Each pos As Vector3 In GasStations
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustom
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    ' The range test matches IsInStation's type 1 test, with the same lists and
                    ' the same strict < 12. So for a driver below speed 2.0, the flag is set and
                    ' cleared at the same boundary.
                    If fl = False Then
                        DriverHintCar = False
                    End If
                End If

                ' Charger proximity is pooled across all four charger lists, and both charger
                ' flags are cleared together. Being within 12 of any charger, even only a fast
                ' one, keeps DriverHintEcarHybrid if it was raised earlier.
                If VehicleType(Game.Player.Character.LastVehicle) = 6 Then
                    fl = False
                    For Each pos As Vector3 In GasStationsECar
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomECar
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsECarFast
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomECarFast
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    If fl = False Then
                        DriverHintEcarHybrid = False
                        DriverHintEcar = False
                    End If
                End If

                ' Type 2 clears DriverHintBike using the same pumps and radius used to raise it.
                If VehicleType(Game.Player.Character.LastVehicle) = 2 Then
                    fl = False
                    For Each pos As Vector3 In GasStations
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustom
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    If fl = False Then
                        DriverHintBike = False
                    End If
                End If

                ' The range here is 40, as in IsInStation, but there is no IsOnAllWheels
                ' condition, so only distance or speed can clear DriverHintPlane.
                If VehicleType(Game.Player.Character.LastVehicle) = 3 Then
                    fl = False
                    For Each pos As Vector3 In GasStationsPlane
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 40 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomPlane
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 40 Then
                            fl = True
                        End If
                    Next
                    If fl = False Then
                        DriverHintPlane = False
                    End If
                End If

                ' Heli flags clear on distance 20 alone, with no wheels check.
                If VehicleType(Game.Player.Character.LastVehicle) = 4 Then
                    fl = False
                    For Each pos As Vector3 In GasStationsHeli
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 20 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomHeli
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 20 Then
                            fl = True
                        End If
                    Next
                    If fl = False Then
                        DriverHintHeli = False
                    End If
                End If

                ' Boat flags clear once no boat station, built-in or custom, is within 25.
                If VehicleType(Game.Player.Character.LastVehicle) = 5 Then
                    fl = False
                    For Each pos As Vector3 In GasStationsBoat
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 25 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomBoat
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 25 Then
                            fl = True
                        End If
                    Next
                    If fl = False Then
                        DriverHintBoat = False
                    End If
                End If

                If VehicleType(Game.Player.Character.LastVehicle) = 7 Then
                    fl = False
                    For Each pos As Vector3 In GasStations
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustom
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    ' For type 7, the fuel flag and the charger flags are decided separately.
                    ' Leaving the pumps while next to a charger clears DriverHintCar but keeps
                    ' the charger flags.
                    If fl = False Then
                        DriverHintCar = False
                    End If

                    ' fl is reused for the charger lists after the fuel decision. Resetting it
                    ' here keeps a nearby pump from holding the charger flags.
                    fl = False
                    For Each pos As Vector3 In GasStationsECar
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomECar
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsECarFast
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomECarFast
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    If fl = False Then
                        DriverHintEcarHybrid = False
                        DriverHintEcar = False
                    End If
                End If

                ' Type 8 decides the methanol flag and the charger flags separately, as type 7
                ' does for fuel and chargers. Leaving the methanol pumps while still near a
                ' charger clears only DriverHintMethanol.
                If VehicleType(Game.Player.Character.LastVehicle) = 8 Then
                    fl = False
                    For Each pos As Vector3 In GasStationsMethanol
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomMethanol
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    If fl = False Then
                        DriverHintMethanol = False
                    End If

                    ' This reset keeps a nearby methanol pump from counting as a charger hit.
                    fl = False
                    For Each pos As Vector3 In GasStationsECar
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomECar
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsECarFast
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    For Each pos As Vector3 In GasStationsCustomECarFast
                        If Game.Player.Character.Position.DistanceTo2D(pos) < 12 Then
                            fl = True
                        End If
                    Next
                    ' Both charger flags are cleared together, as in the type 6 and type 7 blocks.
                    If fl = False Then
                        DriverHintEcarHybrid = False
                        DriverHintEcar = False
                    End If
                End If

                ' This runs after the per-type blocks and overrides them, clearing every hint flag
                ' regardless of vehicle type. It is the only place a flag belonging to a different
                ' vehicle type gets cleared. At speed 1.9 beside a pump, DriverHintCar stays set.
                ' At 2.0 it is cleared here, and IsInStation's < 2.0 gate stops it from being
                ' raised again until the vehicle slows.
                If Game.Player.Character.LastVehicle.Speed >= 2.0F Then
                    DriverHintCar = False
                    DriverHintBike = False
                    DriverHintPlane = False
                    DriverHintHeli = False
                    DriverHintBoat = False
                    DriverHintEcar = False
                    DriverHintEcarHybrid = False
                    DriverHintMethanol = False
                End If
            End If
        End If
    End Sub

End Class
