' Drives a fuel system for the player's vehicles from the script's tick and abort events. Update
' does one-time setup until settingsloaded is true, and then calls the per-frame fuel routines.
' Some of those routines run on every tick, and others run only every 4th or 60th tick, paced by
' LoopIndex. CoilDisplayOrganizer decides each tick whether the in-car or on-foot display is
' drawn. It shares the KeyDown, RemoteOn and AutopilotOn flags with Update and with other parts of
' the class. On abort, ScriptException refills the last vehicle and removes every map blip the
' class keeps.
Imports GTA

Partial Public Class FuelReloaded3
    Inherits Script


    ''' <summary>
    ''' Both the in-car and on-foot displays apply only when the last vehicle is one of six models:
    ''' three fixed names plus CoilModel1 to CoilModel3. Entering a vehicle cancels the on-foot
    ''' display and remote mode. Leaving a vehicle cancels autopilot on every tick.
    ''' </summary>
    Public Sub CoilDisplayOrganizer()
        If Game.Player.Character.IsInVehicle() Then
            If ShowOnFootCoilDisplay Then
                ShowOnFootCoilDisplay = False
            End If
            If Entity.Exists(Game.Player.Character.LastVehicle) Then
                If Game.Player.Character.LastVehicle.Model = "raiden" Or Game.Player.Character.LastVehicle.Model = "taranis" Or Game.Player.Character.LastVehicle.Model = "cyclone" Or Game.Player.Character.LastVehicle.Model = CoilModel1 Or Game.Player.Character.LastVehicle.Model = CoilModel2 Or Game.Player.Character.LastVehicle.Model = CoilModel3 Then
                    If ShowInCarCoilDisplay Then
                        ' The test Hours > 6 and < 21 picks the daytime display from 07:00 through
                        ' 20:59. For example, at 21:00 or 06:30 CoilDisplayBlack is drawn instead.
                        If World.CurrentDayTime.Hours > 6 And World.CurrentDayTime.Hours < 21 Then
                            CoilDisplay()
                        Else
                            CoilDisplayBlack()
                        End If
                    End If
                End If
                If RemoteOn Then
                    RemoteOn = False
                End If
            End If
        Else
            If Entity.Exists(Game.Player.Character.LastVehicle) Then
                ' The Phone control only opens the display and PhoneCancel only closes it. Each
                ' toggle clears KeyDown, and Update sets it again only once every 60 ticks. This
                ' limits toggles to one per 60-tick window.
                If (Game.Player.Character.LastVehicle.Model = "raiden" Or Game.Player.Character.LastVehicle.Model = "taranis" Or Game.Player.Character.LastVehicle.Model = "cyclone" Or Game.Player.Character.LastVehicle.Model = CoilModel1 Or Game.Player.Character.LastVehicle.Model = CoilModel2 Or Game.Player.Character.LastVehicle.Model = CoilModel3) And Game.IsControlJustReleased(2, GTA.Control.Phone) And KeyDown And Not ShowOnFootCoilDisplay Then
                    ShowOnFootCoilDisplay = True
                    KeyDown = False
                End If
                If (Game.Player.Character.LastVehicle.Model = "raiden" Or Game.Player.Character.LastVehicle.Model = "taranis" Or Game.Player.Character.LastVehicle.Model = "cyclone" Or Game.Player.Character.LastVehicle.Model = CoilModel1 Or Game.Player.Character.LastVehicle.Model = CoilModel2 Or Game.Player.Character.LastVehicle.Model = CoilModel3) And Game.IsControlJustReleased(2, GTA.Control.PhoneCancel) And KeyDown And ShowOnFootCoilDisplay Then
                    ShowOnFootCoilDisplay = False
                    KeyDown = False
                End If
                If ShowOnFootCoilDisplay Then
                    ' The model is checked again because the flag can stay set after the last
                    ' vehicle changes. In that case the player is told, and the display is turned
                    ' off.
                    If Game.Player.Character.LastVehicle.Model = "raiden" Or Game.Player.Character.LastVehicle.Model = "taranis" Or Game.Player.Character.LastVehicle.Model = "cyclone" Or Game.Player.Character.LastVehicle.Model = CoilModel1 Or Game.Player.Character.LastVehicle.Model = CoilModel2 Or Game.Player.Character.LastVehicle.Model = CoilModel3 Then
                        If World.CurrentDayTime.Hours > 6 And World.CurrentDayTime.Hours < 21 Then
                            CoilDisplay()
                        Else
                            CoilDisplayBlack()
                        End If
                    Else
                        Call DisplayHelpTextThisFrame("Feature not available in the last driven car.")
                        ShowOnFootCoilDisplay = False
                    End If
                End If
                ' Starting to enter the last vehicle ends remote mode, even before the player is
                ' seated.
                If Game.Player.Character.GetVehicleIsTryingToEnter() = Game.Player.Character.LastVehicle And RemoteOn Then
                    RemoteOn = False
                End If
            End If
            If AutopilotOn Then
                AutopilotOn = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' This runs when the script is aborted. The last vehicle, if there is one, is refilled to its maximum, and the
    ''' map markers are removed only if BlipLoaded is set.
    ''' </summary>
    Public Sub ScriptException(sender As Object, e As EventArgs) Handles Me.Aborted
        If Entity.Exists(Game.Player.Character.LastVehicle) Then
            Game.Player.Character.LastVehicle.FuelLevel = Game.Player.Character.LastVehicle.FuelLevelMax
        End If
        If BlipLoaded = True Then
            For Each Blip As Blip In SpawnedBlips
                If Blip.Exists(Blip) Then
                    Blip.Remove()
                End If
            Next
            SpawnedBlips.Clear()
            ' After clearing, SpawnedBlips is rebuilt holding only GasStationBlip0, so it is not
            ' left empty.
            SpawnedBlips = New List(Of Blip) From {GasStationBlip0}
            For Each Blip As Blip In Blips
                If Blip.Exists(Blip) Then
                    Blip.Remove()
                End If
            Next
            For Each Blip As Blip In BlipsCustom
                If Blip.Exists(Blip) Then
                    Blip.Remove()
                End If
            Next
            Blips.Clear()
            BlipsCustom.Clear()
            ' Only the first blip of each numbered group is checked for existence. The rest of
            ' that group is removed together with it.
            If Blip.Exists(GasStationBlip1) Then GasStationBlip1.Remove()
            If Blip.Exists(GasStationBlip2) Then
                GasStationBlip2.Remove() : GasStationBlip3.Remove() : GasStationBlip4.Remove() : GasStationBlip5.Remove()
            End If
            If Blip.Exists(GasStationBlip6) Then
                GasStationBlip6.Remove() : GasStationBlip7.Remove() : GasStationBlip8.Remove()
            End If
            If Blip.Exists(GasStationBlip9) Then
                GasStationBlip9.Remove() : GasStationBlip10.Remove()
            End If
            If Blip.Exists(GasStationBlip11) Then
                GasStationBlip11.Remove() : GasStationBlip12.Remove() : GasStationBlip13.Remove() : GasStationBlip14.Remove() : GasStationBlip15.Remove() : GasStationBlip16.Remove() : GasStationBlip17.Remove() : GasStationBlip18.Remove() : GasStationBlip19.Remove() : GasStationBlip20.Remove() : GasStationBlip21.Remove() : GasStationBlip22.Remove() : GasStationBlip23.Remove() : GasStationBlip24.Remove() : GasStationBlip25.Remove() : GasStationBlip26.Remove() : GasStationBlip27.Remove()
            End If
            If Blip.Exists(CustomBlip1) Then
                CustomBlip1.Remove()
            End If
            If Blip.Exists(CustomBlip2) Then
                CustomBlip2.Remove()
            End If
            If Blip.Exists(CustomBlip3) Then
                CustomBlip3.Remove()
            End If
            If Blip.Exists(CustomBlip4) Then
                CustomBlip4.Remove()
            End If
            If Blip.Exists(CustomBlip5) Then
                CustomBlip5.Remove()
            End If
            If Blip.Exists(CustomBlip6) Then
                CustomBlip6.Remove()
            End If
            If Blip.Exists(CustomBlip7) Then
                CustomBlip7.Remove()
            End If
            If Blip.Exists(CustomBlip8) Then
                CustomBlip8.Remove()
            End If
            If Blip.Exists(CustomBlip9) Then
                CustomBlip9.Remove()
            End If
            If Blip.Exists(CustomBlip10) Then
                CustomBlip10.Remove()
            End If
            ' Clearing BlipLoaded makes any later call skip the whole removal block.
            BlipLoaded = False
        End If
    End Sub

    Public Sub Update(sender As Object, e As EventArgs) Handles Me.Tick
        ' This block runs on every tick until settingsloaded becomes true. The last vehicle is
        ' repaired only if it still has fuel, so an empty vehicle stays empty.
        If Not settingsloaded Then
            If Entity.Exists(Game.Player.Character.LastVehicle) Then
                If Not Game.Player.Character.LastVehicle.FuelLevel = 0 Then Game.Player.Character.LastVehicle.Repair()
            End If
            LoadSettings()
            AddGasStations()
        End If
        ' This is a separate If rather than Else. If settings finish loading in the block above,
        ' the same tick continues straight into the per-frame work.
        If settingsloaded Then
            SaveVehicle()
            HornToRefuel()
            If EnableRefuelWithJerryCan Then
                RefuelWithJerryCan()
            End If
            CoilDisplayOrganizer()
            Paying()
            RanOutOfFuel()
            RemoveBlips()

            Refuel()
            MethanolRefuel()

            ' Consumption and tank syncing run when LoopIndex is 1, 5, 9 and so on, which is every
            ' 4th tick.
            If LoopIndex Mod 4 = 1 Then
                FuelConsumptionAndBlips()
                If LinkWithTank Then
                    SyncGameTank()
                End If
            End If
            ' Station checks, HUD values and fuel saving run when LoopIndex is 1, 61, 121 and so
            ' on, which is every 60th tick. DrawFuelHud below still runs on every tick.
            If (LoopIndex Mod 60 = 1) Then
                IsInStation()
                IsNotInStation()
                UpdateFuelHud()
                SaveLoadFuel()
            End If
            DrawFuelHud()
            LoopIndex = LoopIndex + 1
            ' 360000 is a multiple of both 4 and 60, so the wrap keeps both cadences even. For
            ' example, the 60-tick work runs with 359941, and the counter then reaches 359999,
            ' resets to 0 and next runs with 1. That is exactly 60 ticks later.
            If LoopIndex >= 360000 Then LoopIndex = 0
            ' KeyDown is set once per 60 ticks, right after the increment. This sets the pace at
            ' which CoilDisplayOrganizer accepts a display toggle.
            If LoopIndex Mod 60 = 1 Then
                KeyDown = True
            End If

        End If
    End Sub
End Class
