' Turns the player's refuel presses into start and stop steps for refuelling or charging their
' last vehicle. It also builds the station position and blip lists, and keeps the fuel levels of
' up to five recently driven vehicles in an XML file. HornToRefuel picks the input, then it or
' PressToRefuel acts on the shared KeyDown flag, the DriverHint flags, the single Refueling flag
' and the per-vehicle Recharge and FastCharge values. SaveLoadFuel decides when SaveSaves runs.
' SaveSaves first reads the other saved vehicles into fields, and only on a later call writes them
' back with the current vehicle first.
Imports GTA
Imports GTA.Native
Imports GTA.Math
Imports System.Xml

Partial Public Class FuelReloaded3
    Inherits Script

    ''' <summary>
    ''' Chooses which input triggers a refuel step. With neither the custom key nor the context
    ''' option on, the horn calls PressToRefuel. With only the context option on, a just-pressed
    ''' context control runs the same start and stop logic inline. This method only ever sets
    ''' KeyDown to False, so every step below acts only when KeyDown was already True on entry.
    ''' </summary>
    Sub HornToRefuel()

        ' Not binds tighter than And, so this reads (Not EnableCustomRefuelKey) And (Not
        ' ContextToRefuel): the horn counts only when both options are off.
        If Not EnableCustomRefuelKey And Not ContextToRefuel Then


            ' The horn test is made on each call while the horn is held, whereas the context test
            ' below fires only on the call where the control was just pressed.
            If Game.Player.IsPressingHorn = True Then

                PressToRefuel()

            End If

        End If

        ' Control group 2 is passed as it stands. This outer test runs whatever the options are,
        ' and the option test just inside decides whether the press counts.
        If Game.IsControlJustPressed(2, GTA.Control.Context) = True Then

            If Not EnableCustomRefuelKey And ContextToRefuel Then

                ' Entity.Exists keeps the steps below from reading a missing vehicle, and AndAlso
                ' stops VehicleType from being called when it is missing. VehicleType is used as a
                ' condition here, so a type of 0 skips every step.
                If Entity.Exists(Game.Player.Character.LastVehicle) AndAlso VehicleType(Game.Player.Character.LastVehicle) Then

                    ' Type 6 only charges. The start step needs Recharge off and the stop step
                    ' needs Recharge on with the player seated in the vehicle.
                    If VehicleType(Game.Player.Character.LastVehicle) = 6 Then

                        If Not Recharge(Game.Player.Character.LastVehicle) Then

                            ' Clearing KeyDown at the end of this block keeps the stop step below
                            ' from undoing a charge started by this same press. Trace: Recharge
                            ' False, KeyDown True and DriverHintEcar True give Recharge True,
                            ' FastCharge True and KeyDown False, so the stop step is skipped.
                            If KeyDown = True Then

                                ' The Ecar hint sets FastCharge True while the hybrid hint sets it
                                ' False. If both hints are on, the hybrid block runs second and
                                ' leaves FastCharge False.
                                If DriverHintEcar Then

                                    Recharge(Game.Player.Character.LastVehicle) = True
                                    FastCharge(Game.Player.Character.LastVehicle) = True
                                    DriverHintEcar = False

                                End If

                                If DriverHintEcarHybrid Then

                                    Recharge(Game.Player.Character.LastVehicle) = True
                                    FastCharge(Game.Player.Character.LastVehicle) = False
                                    DriverHintEcarHybrid = False
                                    ' The hybrid path records dhour, the in-game hour at which
                                    ' this charge began. The Ecar path leaves dhour unchanged.
                                    dhour = World.CurrentDayTime.Hours

                                End If

                                KeyDown = False

                            End If

                        End If

                        ' Stopping needs the player inside the vehicle. A charge therefore keeps
                        ' its Recharge flag after the player gets out, and a press made on foot
                        ' leaves KeyDown set.
                        If Game.Player.Character.IsInVehicle(Game.Player.Character.LastVehicle) Then

                            If Recharge(Game.Player.Character.LastVehicle) Then

                                If KeyDown = True Then

                                    Recharge(Game.Player.Character.LastVehicle) = False
                                    KeyDown = False

                                End If

                            End If

                        End If

                    ElseIf VehicleType(Game.Player.Character.LastVehicle) = 7 Or VehicleType(Game.Player.Character.LastVehicle) = 8 Then

                        ' Types 7 and 8 take both fuel hints and charging hints. Each matching
                        ' fuel hint clears KeyDown itself, so when none matches, KeyDown survives
                        ' into the charging steps further down.
                        If Not Refueling Then

                            If KeyDown = True Then

                                ' When several fuel hints are on, every matching block runs and
                                ' clears its own hint, because these blocks do not test KeyDown
                                ' again after the first one clears it.
                                If DriverHintCar Then

                                    ' Refueling is one flag for the player, not a value keyed by
                                    ' the vehicle the way Recharge and FastCharge are.
                                    Refueling = True
                                    DriverHintCar = False
                                    KeyDown = False

                                End If

                                If DriverHintBike Then

                                    Refueling = True
                                    DriverHintBike = False
                                    KeyDown = False

                                End If

                                If DriverHintBoat Then

                                    Refueling = True
                                    DriverHintBoat = False
                                    KeyDown = False

                                End If

                                If DriverHintPlane Then

                                    Refueling = True
                                    DriverHintPlane = False
                                    KeyDown = False

                                End If

                                If DriverHintMethanol Then

                                    Refueling = True
                                    DriverHintMethanol = False
                                    KeyDown = False

                                End If

                            End If

                        End If

                        ' A press made while Refueling is already on skips the start block and
                        ' arrives here with KeyDown still True. It stops the refuel, and clearing
                        ' KeyDown also keeps the charging steps below from acting on that press.
                        If Refueling = True Then

                            If KeyDown = True Then

                                Refueling = False
                                KeyDown = False

                            End If

                        End If

                        ' Trace: Refueling False, KeyDown True and only DriverHintEcar True. No
                        ' fuel hint matches and the stop step is skipped, so this block starts a
                        ' fast charge and clears KeyDown.
                        If Not Recharge(Game.Player.Character.LastVehicle) Then

                            If KeyDown = True Then

                                If DriverHintEcar Then

                                    Recharge(Game.Player.Character.LastVehicle) = True
                                    FastCharge(Game.Player.Character.LastVehicle) = True
                                    DriverHintEcar = False

                                End If

                                If DriverHintEcarHybrid Then

                                    Recharge(Game.Player.Character.LastVehicle) = True
                                    FastCharge(Game.Player.Character.LastVehicle) = False
                                    DriverHintEcarHybrid = False
                                    dhour = World.CurrentDayTime.Hours

                                End If

                                KeyDown = False

                            End If

                        End If

                        ' As for type 6, a charge started on a type 7 or 8 vehicle stops only on a
                        ' press made while seated in it.
                        If Game.Player.Character.IsInVehicle(Game.Player.Character.LastVehicle) Then

                            If Recharge(Game.Player.Character.LastVehicle) Then

                                If KeyDown = True Then

                                    Recharge(Game.Player.Character.LastVehicle) = False
                                    KeyDown = False

                                End If

                            End If

                        End If

                    Else

                        ' KeyDown is cleared after this block whatever the hints were, so the
                        ' stop step below waits for the next press.
                        If Not Refueling Then

                            If KeyDown = True Then

                                If DriverHintCar Then

                                    Refueling = True
                                    DriverHintCar = False

                                End If

                                If DriverHintBike Then

                                    Refueling = True
                                    DriverHintBike = False

                                End If

                                If DriverHintBoat Then

                                    Refueling = True
                                    DriverHintBoat = False

                                End If

                                If DriverHintPlane Then

                                    Refueling = True
                                    DriverHintPlane = False

                                End If

                                ' This branch also accepts the heli hint, alongside the car, bike,
                                ' boat, plane and methanol hints.
                                If DriverHintHeli Then

                                    Refueling = True
                                    DriverHintHeli = False

                                End If

                                If DriverHintMethanol Then

                                    Refueling = True
                                    DriverHintMethanol = False

                                End If

                                KeyDown = False

                            End If

                        End If

                        ' A stop here does not need the player inside the vehicle, unlike the
                        ' charge stop. It sets EngineRunning on the last vehicle either way.
                        If Refueling = True Then

                            If KeyDown = True Then

                                Refueling = False
                                Game.Player.Character.LastVehicle.EngineRunning = True
                                KeyDown = False

                            End If

                        End If

                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' One press of the horn or of the custom refuel key: starts or stops a refuel or a charge of the
    ''' player's last vehicle, by its type and the hints shown.
    ''' </summary>
    Sub PressToRefuel()

        ' The type serves as the condition, so a vehicle of type 0 gets no step. Otherwise the
        ' branches follow the context path in HornToRefuel, and here the type 7 and 8 branch also
        ' accepts the heli hint.
        If VehicleType(Game.Player.Character.LastVehicle) Then

            If VehicleType(Game.Player.Character.LastVehicle) = 6 Then

                If Not Recharge(Game.Player.Character.LastVehicle) Then

                    ' Because KeyDown is cleared at the end of this block whether or not a hint
                    ' showed, one press can start a charge but cannot also reach the stop step
                    ' below.
                    If KeyDown = True Then

                        If DriverHintEcar Then

                            Recharge(Game.Player.Character.LastVehicle) = True
                            FastCharge(Game.Player.Character.LastVehicle) = True
                            DriverHintEcar = False

                        End If

                        If DriverHintEcarHybrid Then

                            Recharge(Game.Player.Character.LastVehicle) = True
                            FastCharge(Game.Player.Character.LastVehicle) = False
                            DriverHintEcarHybrid = False
                            dhour = World.CurrentDayTime.Hours

                        End If

                        KeyDown = False

                    End If

                End If

                ' Trace for a second press: Recharge True and KeyDown True skip the start block.
                ' With the player seated, this step sets Recharge False and clears KeyDown.
                ' FastCharge keeps its last value, and the next start sets it again.
                If Game.Player.Character.IsInVehicle(Game.Player.Character.LastVehicle) Then

                    If Recharge(Game.Player.Character.LastVehicle) Then

                        If KeyDown = True Then

                            Recharge(Game.Player.Character.LastVehicle) = False
                            KeyDown = False

                        End If

                    End If

                End If

            ElseIf VehicleType(Game.Player.Character.LastVehicle) = 7 Or VehicleType(Game.Player.Character.LastVehicle) = 8 Then

                If Not Refueling Then

                    ' Each matching hint flag is cleared as the refuel starts, so the same hint
                    ' cannot start another refuel until something sets it True again.
                    If KeyDown = True Then

                        If DriverHintCar Then

                            Refueling = True
                            DriverHintCar = False
                            KeyDown = False

                        End If

                        If DriverHintBike Then

                            Refueling = True
                            DriverHintBike = False
                            KeyDown = False

                        End If

                        If DriverHintBoat Then

                            Refueling = True
                            DriverHintBoat = False
                            KeyDown = False

                        End If

                        If DriverHintPlane Then

                            Refueling = True
                            DriverHintPlane = False
                            KeyDown = False

                        End If

                        If DriverHintHeli Then

                            Refueling = True
                            DriverHintHeli = False
                            KeyDown = False

                        End If

                        If DriverHintMethanol Then

                            Refueling = True
                            DriverHintMethanol = False
                            KeyDown = False

                        End If

                    End If

                End If

                ' When Refueling was just set above, KeyDown is already False, so the same
                ' press cannot stop it.
                If Refueling = True Then

                    If KeyDown = True Then

                        Refueling = False
                        KeyDown = False

                    End If

                End If

                ' This is reached with KeyDown still set only when no fuel hint matched
                ' and no refuel was stopped.
                If Not Recharge(Game.Player.Character.LastVehicle) Then

                    If KeyDown = True Then

                        If DriverHintEcar Then

                            Recharge(Game.Player.Character.LastVehicle) = True
                            FastCharge(Game.Player.Character.LastVehicle) = True
                            DriverHintEcar = False

                        End If

                        If DriverHintEcarHybrid Then

                            Recharge(Game.Player.Character.LastVehicle) = True
                            FastCharge(Game.Player.Character.LastVehicle) = False
                            DriverHintEcarHybrid = False
                            dhour = World.CurrentDayTime.Hours

                        End If

                        KeyDown = False

                    End If

                End If

                If Game.Player.Character.IsInVehicle(Game.Player.Character.LastVehicle) Then

                    ' The charge stop for types 7 and 8 needs the player seated, as it does for
                    ' type 6. A press on foot reaches no step here and leaves KeyDown set.
                    If Recharge(Game.Player.Character.LastVehicle) Then

                        If KeyDown = True Then

                            Recharge(Game.Player.Character.LastVehicle) = False
                            KeyDown = False

                        End If

                    End If

                End If

            Else

                ' For other types, any fuel hint showing on a press sets Refueling. KeyDown
                ' is cleared after this block whether or not a hint matched, so the
                ' stop step below cannot act on the same press.
                If Not Refueling Then

                    If KeyDown = True Then

                        If DriverHintCar Then

                            Refueling = True
                            DriverHintCar = False

                        End If

                        If DriverHintBike Then

                            Refueling = True
                            DriverHintBike = False

                        End If

                        If DriverHintBoat Then

                            Refueling = True
                            DriverHintBoat = False

                        End If

                        If DriverHintPlane Then

                            Refueling = True
                            DriverHintPlane = False

                        End If

                        If DriverHintHeli Then

                            Refueling = True
                            DriverHintHeli = False

                        End If

                        If DriverHintMethanol Then

                            Refueling = True
                            DriverHintMethanol = False

                        End If

                        KeyDown = False

                    End If

                End If

                If Refueling = True Then

                    If KeyDown = True Then

                        Refueling = False
                        ' Only this branch restarts the engine on a stop; the type 7
                        ' and 8 branch leaves the engine as it is.
                        Game.Player.Character.LastVehicle.EngineRunning = True
                        KeyDown = False

                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Gathers the thirty station blips and the thirty custom blips into Blips and BlipsCustom, in
    ''' numeric order. Each call replaces both lists. The lists hold the fields' values at the
    ''' moment of the call, so a blip field assigned afterwards is not seen through the list until
    ''' this method runs again. A field that is still Nothing goes in as Nothing.
    ''' </summary>
    Sub AddBlips()

        Blips = New List(Of Blip) From {GasStationBlip1, GasStationBlip2, GasStationBlip3, GasStationBlip4, GasStationBlip5, GasStationBlip6, GasStationBlip7, GasStationBlip8, GasStationBlip9, GasStationBlip10, GasStationBlip11, GasStationBlip12, GasStationBlip13, GasStationBlip14, GasStationBlip15, GasStationBlip16, GasStationBlip17, GasStationBlip18, GasStationBlip19, GasStationBlip20, GasStationBlip21, GasStationBlip22, GasStationBlip23, GasStationBlip24, GasStationBlip25, GasStationBlip26, GasStationBlip27, GasStationBlip28, GasStationBlip29, GasStationBlip30}
        BlipsCustom = New List(Of Blip) From {CustomBlip1, CustomBlip2, CustomBlip3, CustomBlip4, CustomBlip5, CustomBlip6, CustomBlip7, CustomBlip8, CustomBlip9, CustomBlip10, CustomBlip11, CustomBlip12, CustomBlip13, CustomBlip14, CustomBlip15, CustomBlip16, CustomBlip17, CustomBlip18, CustomBlip19, CustomBlip20, CustomBlip21, CustomBlip22, CustomBlip23, CustomBlip24, CustomBlip25, CustomBlip26, CustomBlip27, CustomBlip28, CustomBlip29, CustomBlip30}

    End Sub

    ''' <summary>
    ''' Builds one position list per kind of refuel point, replacing any lists from an earlier call.
    ''' Like the blip lists, they hold the fields' values at the time of the call, so positions
    ''' assigned later need another call. Sizes follow the initialisers: for example 27 fuel
    ''' stations, 5 boat points, 8 heli points, 10 plane points and 1 methanol point.
    ''' </summary>
    Public Sub AddGasStations()

        GasStations = New List(Of Vector3) From {GasStationPosition, GasStationPosition2, GasStationPosition3, GasStationPosition4, GasStationPosition5, GasStationPosition6, GasStationPosition7, GasStationPosition8, GasStationPosition9, GasStationPosition10, GasStationPosition11, GasStationPosition12, GasStationPosition13, GasStationPosition14, GasStationPosition15, GasStationPosition16, GasStationPosition17, GasStationPosition18, GasStationPosition19, GasStationPosition20, GasStationPosition21, GasStationPosition22, GasStationPosition23, GasStationPosition24, GasStationPosition25, GasStationPosition26, GasStationPosition27}
        ' The numbered Ecar fields are split between two lists: positions 7 and 8 go to
        ' GasStationsECar, and the plain field plus positions 2 to 6 go to GasStationsECarFast.
        GasStationsECar = New List(Of Vector3) From {EcarPosition7, EcarPosition8}
        GasStationsECarFast = New List(Of Vector3) From {EcarPosition, EcarPosition2, EcarPosition3, EcarPosition4, EcarPosition5, EcarPosition6}
        GasStationsBoat = New List(Of Vector3) From {BoatPosition, BoatPosition2, BoatPosition3, BoatPosition4, BoatPosition5}
        GasStationsHeli = New List(Of Vector3) From {HeliPosition, HeliPosition2, HeliPosition3, HeliPosition4, HeliPosition5, HeliPosition6, HeliPosition7, HeliPosition8}
        GasStationsPlane = New List(Of Vector3) From {PlanePosition, PlanePosition2, PlanePosition3, PlanePosition4, PlanePosition5, PlanePosition6, PlanePosition7, PlanePosition8, PlanePosition9, PlanePosition10}
        GasStationsMethanol = New List(Of Vector3) From {MethanolPosition}
        ' The custom lists draw on their own fields, separate from the built-in positions above.
        ' Most hold 10 entries, while GasStationsCustom holds 30 and GasStationsCustomECarFast
        ' holds 25.
        GasStationsCustom = New List(Of Vector3) From {CoilGaugePosition, CoilGaugePosition2, CoilGaugePosition3, CoilGaugePosition4, CoilGaugePosition5, CoilGaugePosition6, CoilGaugePosition7, CoilGaugePosition8, CoilGaugePosition9, CoilGaugePosition10, CoilGaugePosition11, CoilGaugePosition12, CoilGaugePosition13, CoilGaugePosition14, CoilGaugePosition15, CoilGaugePosition16, CoilGaugePosition17, CoilGaugePosition18, CoilGaugePosition19, CoilGaugePosition20, CoilGaugePosition21, CoilGaugePosition22, CoilGaugePosition23, CoilGaugePosition24, CoilGaugePosition25, CoilGaugePosition26, CoilGaugePosition27, CoilGaugePosition28, CoilGaugePosition29, CoilGaugePosition30}
        GasStationsCustomPlane = New List(Of Vector3) From {CoilPlanePosition, CoilPlanePosition2, CoilPlanePosition3, CoilPlanePosition4, CoilPlanePosition5, CoilPlanePosition6, CoilPlanePosition7, CoilPlanePosition8, CoilPlanePosition9, CoilPlanePosition10}
        GasStationsCustomHeli = New List(Of Vector3) From {CoilHeliPosition, CoilHeliPosition2, CoilHeliPosition3, CoilHeliPosition4, CoilHeliPosition5, CoilHeliPosition6, CoilHeliPosition7, CoilHeliPosition8, CoilHeliPosition9, CoilHeliPosition10}
        GasStationsCustomBoat = New List(Of Vector3) From {CoilBoatPosition, CoilBoatPosition2, CoilBoatPosition3, CoilBoatPosition4, CoilBoatPosition5, CoilBoatPosition6, CoilBoatPosition7, CoilBoatPosition8, CoilBoatPosition9, CoilBoatPosition10}
        GasStationsCustomECar = New List(Of Vector3) From {gsce, gsce2, gsce3, gsce4, gsce5, gsce6, gsce7, gsce8, gsce9, gsce10}
        GasStationsCustomECarFast = New List(Of Vector3) From {gscef, gscef2, gscef3, gscef4, gscef5, gscef6, gscef7, gscef8, gscef9, gscef10, gscef11, gscef12, gscef13, gscef14, gscef15, gscef16, gscef17, gscef18, gscef19, gscef20, gscef21, gscef22, gscef23, gscef24, gscef25}
        GasStationsCustomMethanol = New List(Of Vector3) From {CoilMethanolPosition, CoilMethanolPosition2, CoilMethanolPosition3, CoilMethanolPosition4, CoilMethanolPosition5, CoilMethanolPosition6, CoilMethanolPosition7, CoilMethanolPosition8, CoilMethanolPosition9, CoilMethanolPosition10}

    End Sub

    ''' <summary>
    ''' Drives saving from the player's state. The first call in a vehicle makes a one-time check,
    ''' and later calls save whenever LoopIndex Mod 120 is 1, for example at 1, 121 and 241. Getting
    ''' out resets the flags so the next vehicle starts over.
    ''' </summary>
    Sub SaveLoadFuel()

        ' With no last vehicle, nothing changes, not even the reset. The flags keep their values
        ' until a vehicle exists again.
        If Entity.Exists(Game.Player.Character.LastVehicle) Then

            If Game.Player.Character.IsInVehicle(Game.Player.Character.LastVehicle) Then

                If SavesLoaded = False Then

                    ' On the first call after getting in, SaveSaves runs only if the vehicle is
                    ' charging or either fuel level is exactly 100. SavesLoaded is set either way,
                    ' so this check is made once per stay in the vehicle.
                    If Recharge(Game.Player.Character.LastVehicle) Or Fuel(Game.Player.Character.LastVehicle) = 100 Or SecondaryFuel(Game.Player.Character.LastVehicle) = 100 Then

                        SaveSaves()

                    End If

                    SavesLoaded = True

                Else

                    ' Each periodic call writes only while MovedFirst is True. If MovedFirst is
                    ' still False, for example because the first-entry condition did not hold,
                    ' this call loads the file and the write waits for the next match.
                    If LoopIndex Mod 120 = 1 Then

                        SaveSaves()

                    End If

                End If

            Else

                ' Resetting SavesLoaded and MovedFirst means the next entry repeats the
                ' first-entry check, and the next SaveSaves call loads the file again before any
                ' write.
                If SavesLoaded = True Then

                    SavesLoaded = False

                End If

                If MovedFirst = True Then

                    MovedFirst = False

                End If

                ' VehicleSaveID returns to 0, which SaveSaves treats like any value outside 1 to
                ' 5.
                VehicleSaveID = 0

            End If

        End If

    End Sub

    ''' <summary>
    ''' Works in two phases keyed on MovedFirst. When it is True, the method rewrites the whole file
    ''' with the current vehicle as Vehicle1, followed by the four held slots. When it is False, it
    ''' loads the file into those four slots, leaving out the entry numbered VehicleSaveID, and sets
    ''' MovedFirst. The write comes first in the method, so a call that loads does not write until
    ''' the next call.
    ''' </summary>
    Public Sub SaveSaves()

        Dim oWriter As XmlTextWriter

        If MovedFirst = True Then

            ' The XmlTextWriter constructor creates the file or overwrites it, so each write
            ' replaces every slot at once. The path is the scripts folder under GameDirectory.
            oWriter = New XmlTextWriter(GameDirectory & "\scripts\FuelReloaded3.xml", System.Text.Encoding.UTF8)
            ' WriteStartDocument(True) marks the XML declaration as standalone. The two lines
            ' after it give indented output with two spaces per level.
            oWriter.WriteStartDocument(True)
            oWriter.Formatting = Formatting.Indented
            oWriter.Indentation = 2

            oWriter.WriteStartElement("Saves")

            oWriter.WriteStartElement("Vehicle1")
            oWriter.WriteStartElement("Model")
            ' Slot 1 is read live from the current vehicle: the model hash as decimal text and the
            ' plate text, then both fuel levels via ToString.
            oWriter.WriteString(Game.Player.Character.LastVehicle.Model.Hash.ToString)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("Plate")
            oWriter.WriteString(Game.Player.Character.LastVehicle.NumberPlate)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("EnergyLevel1")
            oWriter.WriteString(Fuel(Game.Player.Character.LastVehicle).ToString)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("EnergyLevel2")
            oWriter.WriteString(SecondaryFuel(Game.Player.Character.LastVehicle).ToString)
            oWriter.WriteEndElement()
            oWriter.WriteEndElement()

            oWriter.WriteStartElement("Vehicle2")
            oWriter.WriteStartElement("Model")
            ' Slots 2 to 5 are written from the strings the read phase filled, unchanged.
            ' WriteString escapes markup characters, so that text round-trips through the file.
            oWriter.WriteString(model2)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("Plate")
            oWriter.WriteString(plate2)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("EnergyLevel1")
            oWriter.WriteString(fuelprimary2)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("EnergyLevel2")
            oWriter.WriteString(fuelsecondary2)
            oWriter.WriteEndElement()
            oWriter.WriteEndElement()

            oWriter.WriteStartElement("Vehicle3")
            oWriter.WriteStartElement("Model")
            oWriter.WriteString(model3)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("Plate")
            oWriter.WriteString(plate3)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("EnergyLevel1")
            oWriter.WriteString(fuelprimary3)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("EnergyLevel2")
            oWriter.WriteString(fuelsecondary3)
            oWriter.WriteEndElement()
            oWriter.WriteEndElement()

            oWriter.WriteStartElement("Vehicle4")
            oWriter.WriteStartElement("Model")
            oWriter.WriteString(model4)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("Plate")
            oWriter.WriteString(plate4)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("EnergyLevel1")
            oWriter.WriteString(fuelprimary4)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("EnergyLevel2")
            oWriter.WriteString(fuelsecondary4)
            oWriter.WriteEndElement()
            oWriter.WriteEndElement()

            oWriter.WriteStartElement("Vehicle5")
            oWriter.WriteStartElement("Model")
            oWriter.WriteString(model5)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("Plate")
            oWriter.WriteString(plate5)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("EnergyLevel1")
            oWriter.WriteString(fuelprimary5)
            oWriter.WriteEndElement()
            oWriter.WriteStartElement("EnergyLevel2")
            oWriter.WriteString(fuelsecondary5)
            oWriter.WriteEndElement()
            oWriter.WriteEndElement()

            oWriter.WriteEndElement()

            oWriter.WriteEndDocument()
            ' Close flushes the writer and releases the file before the method goes on to its read
            ' phase.
            oWriter.Close()

        End If

        Dim myXmlDocument As New XmlDocument()
        Dim oNodeList As XmlNodeList
        Dim oNode As XmlNode

        If Not MovedFirst Then

            ' Load reads the file fresh each time. It must already exist and be well-formed, and
            ' each slot element must have Model, Plate, EnergyLevel1 and EnergyLevel2 children.
            ' Item returns Nothing for a missing child, and reading InnerText from that would
            ' throw.
            myXmlDocument.Load(GameDirectory & "\scripts\FuelReloaded3.xml")

            ' Slots shift down by one, skipping the one numbered VehicleSaveID. For VehicleSaveID
            ' 3, Vehicle1, Vehicle2, Vehicle4 and Vehicle5 fill fields 2 to 5. The next write then
            ' puts the current vehicle at Vehicle1 and drops its old Vehicle3 record.
            If VehicleSaveID = 1 Then

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle2")

                ' GetElementsByTagName matches anywhere in the document. If a tag appears more
                ' than once the last match wins, and if it is absent the fields keep their earlier
                ' values.
                For Each oNode In oNodeList
                    model2 = oNode.Item("Model").InnerText
                    plate2 = oNode.Item("Plate").InnerText
                    fuelprimary2 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary2 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle3")

                For Each oNode In oNodeList
                    model3 = oNode.Item("Model").InnerText
                    plate3 = oNode.Item("Plate").InnerText
                    fuelprimary3 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary3 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle4")

                For Each oNode In oNodeList
                    model4 = oNode.Item("Model").InnerText
                    plate4 = oNode.Item("Plate").InnerText
                    fuelprimary4 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary4 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle5")

                For Each oNode In oNodeList
                    model5 = oNode.Item("Model").InnerText
                    plate5 = oNode.Item("Plate").InnerText
                    fuelprimary5 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary5 = oNode.Item("EnergyLevel2").InnerText
                Next

            ElseIf VehicleSaveID = 2 Then

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle1")

                For Each oNode In oNodeList
                    model2 = oNode.Item("Model").InnerText
                    plate2 = oNode.Item("Plate").InnerText
                    fuelprimary2 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary2 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle3")

                For Each oNode In oNodeList
                    model3 = oNode.Item("Model").InnerText
                    plate3 = oNode.Item("Plate").InnerText
                    fuelprimary3 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary3 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle4")

                For Each oNode In oNodeList
                    model4 = oNode.Item("Model").InnerText
                    plate4 = oNode.Item("Plate").InnerText
                    fuelprimary4 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary4 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle5")

                For Each oNode In oNodeList
                    model5 = oNode.Item("Model").InnerText
                    plate5 = oNode.Item("Plate").InnerText
                    fuelprimary5 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary5 = oNode.Item("EnergyLevel2").InnerText
                Next

            ElseIf VehicleSaveID = 3 Then

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle1")

                For Each oNode In oNodeList
                    model2 = oNode.Item("Model").InnerText
                    plate2 = oNode.Item("Plate").InnerText
                    fuelprimary2 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary2 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle2")

                For Each oNode In oNodeList
                    model3 = oNode.Item("Model").InnerText
                    plate3 = oNode.Item("Plate").InnerText
                    fuelprimary3 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary3 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle4")

                For Each oNode In oNodeList
                    model4 = oNode.Item("Model").InnerText
                    plate4 = oNode.Item("Plate").InnerText
                    fuelprimary4 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary4 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle5")

                For Each oNode In oNodeList
                    model5 = oNode.Item("Model").InnerText
                    plate5 = oNode.Item("Plate").InnerText
                    fuelprimary5 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary5 = oNode.Item("EnergyLevel2").InnerText
                Next

            ElseIf VehicleSaveID = 4 Then

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle1")

                For Each oNode In oNodeList
                    model2 = oNode.Item("Model").InnerText
                    plate2 = oNode.Item("Plate").InnerText
                    fuelprimary2 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary2 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle2")

                For Each oNode In oNodeList
                    model3 = oNode.Item("Model").InnerText
                    plate3 = oNode.Item("Plate").InnerText
                    fuelprimary3 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary3 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle3")

                For Each oNode In oNodeList
                    model4 = oNode.Item("Model").InnerText
                    plate4 = oNode.Item("Plate").InnerText
                    fuelprimary4 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary4 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle5")

                For Each oNode In oNodeList
                    model5 = oNode.Item("Model").InnerText
                    plate5 = oNode.Item("Plate").InnerText
                    fuelprimary5 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary5 = oNode.Item("EnergyLevel2").InnerText
                Next

            ElseIf VehicleSaveID = 5 Then

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle1")

                For Each oNode In oNodeList
                    model2 = oNode.Item("Model").InnerText
                    plate2 = oNode.Item("Plate").InnerText
                    fuelprimary2 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary2 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle2")

                For Each oNode In oNodeList
                    model3 = oNode.Item("Model").InnerText
                    plate3 = oNode.Item("Plate").InnerText
                    fuelprimary3 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary3 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle3")

                For Each oNode In oNodeList
                    model4 = oNode.Item("Model").InnerText
                    plate4 = oNode.Item("Plate").InnerText
                    fuelprimary4 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary4 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle4")

                For Each oNode In oNodeList
                    model5 = oNode.Item("Model").InnerText
                    plate5 = oNode.Item("Plate").InnerText
                    fuelprimary5 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary5 = oNode.Item("EnergyLevel2").InnerText
                Next

            Else

                ' For VehicleSaveID 0, or any value outside 1 to 5, Vehicle1 to Vehicle4 move to
                ' fields 2 to 5 and Vehicle5 is not carried over. The oldest entry therefore falls
                ' out when the next write adds the current vehicle.
                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle1")

                For Each oNode In oNodeList
                    model2 = oNode.Item("Model").InnerText
                    plate2 = oNode.Item("Plate").InnerText
                    fuelprimary2 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary2 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle2")

                For Each oNode In oNodeList
                    model3 = oNode.Item("Model").InnerText
                    plate3 = oNode.Item("Plate").InnerText
                    fuelprimary3 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary3 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle3")

                For Each oNode In oNodeList
                    model4 = oNode.Item("Model").InnerText
                    plate4 = oNode.Item("Plate").InnerText
                    fuelprimary4 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary4 = oNode.Item("EnergyLevel2").InnerText
                Next

                oNodeList = myXmlDocument.GetElementsByTagName("Vehicle4")

                For Each oNode In oNodeList
                    model5 = oNode.Item("Model").InnerText
                    plate5 = oNode.Item("Plate").InnerText
                    fuelprimary5 = oNode.Item("EnergyLevel1").InnerText
                    fuelsecondary5 = oNode.Item("EnergyLevel2").InnerText
                Next

            End If

            ' Setting MovedFirst here makes the next SaveSaves call write instead of read.
            ' SaveLoadFuel sets it back to False when the player leaves the vehicle.
            MovedFirst = True

        End If

    End Sub

    ''' <summary>
    ''' Shows the given text as game help text by building a one-string text component and
    ''' displaying it. The three native calls must stay in this order: the format first, then the
    ''' string, then the display call.
    ''' </summary>
    Sub DisplayHelpTextThisFrame(ByVal text As String)

        Native.Function.Call(Hash._SET_TEXT_COMPONENT_FORMAT, "STRING")
        Native.Function.Call(Hash._ADD_TEXT_COMPONENT_STRING, text)
        Native.Function.Call(Hash._DISPLAY_HELP_TEXT_FROM_STRING_LABEL, 0, 0, 10, -1)

    End Sub

End Class
