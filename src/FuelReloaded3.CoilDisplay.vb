' Draws a vehicle dashboard panel on screen for the player's last vehicle, in two colour schemes.
' CoilDisplayBlack puts light text and icons on a translucent black box, and CoilDisplay puts dark
' text and icons on a translucent white box. Both use CoilDisplayX and CoilDisplayY as the panel's
' top-left corner. Both reuse the shared CoilRect and CoilText fields as scratch objects, building
' and drawing one element at a time, so later elements overlap earlier ones. They read Fuel,
' Recharge and FastCharge for the same vehicle along with the Charge, MetricUnits, RemoteOn,
' AutopilotOn and EcarRange fields, and they keep nothing between calls, so the caller must repeat
' the call on every frame the panel should show.
Imports GTA
Imports System.Drawing

Partial Public Class FuelReloaded3
    Inherits Script

    ''' <summary>
    ''' Light-on-dark variant. The panel occupies 144 by 262 pixels from the stored corner, and X+72
    ''' is its horizontal centre. The range readout and battery gauge appear here only for the
    ''' raiden and taranis models.
    ''' </summary>
    Sub CoilDisplayBlack()
        ' Several checks below overwrite statusText, so the last matching one wins. The effective
        ' priority from lowest to highest is Battery low, Remote ON, Autopilot ON, Charging or
        ' Supercharging, then Door open. For example, fuel 10 while charging with all doors shut
        ' shows "Charging", not "Battery low".
        Dim statusText = ""

        ' Background box: black at alpha 100 out of 255, so the game shows through it.
        CoilRect = New UIRectangle(New Point(CoilDisplayX, CoilDisplayY), New Size(144, 262), Color.FromArgb(100, 0, 0, 0))
        CoilRect.Draw()

        ' Fifteen is also the cut-off at which the battery gauge below turns red.
        If (Me.Fuel(Game.Player.Character.LastVehicle) < 15) Then
            statusText = "Battery low"
        End If
        If MetricUnits Then
            If (Game.Player.Character.LastVehicle.EngineRunning) Then
                ' Speed is multiplied by 3.6 to get km/h, so 20 gives 72. The True flag centres
                ' the text on X+72, and Y-8 lifts the large digits slightly above the box's top
                ' edge.
                CoilText = New UIText(CInt(Game.Player.Character.LastVehicle.Speed * 3.6).ToString, New Point(CoilDisplayX + 72, CoilDisplayY - 8), 1.0, Color.FromArgb(200, 255, 255, 255), GTA.Font.ChaletLondon, True)
                CoilText.Draw()
                CoilText = New UIText("KM/H", New Point(CoilDisplayX + 72, CoilDisplayY + 32), 0.2, Color.FromArgb(200, 150, 150, 150), GTA.Font.ChaletLondon, True)
                CoilText.Draw()
                ' Power bar centred on X+72 that grows equally left and right, with Charge times
                ' the constant as its half-width. For example, Charge 0.002 gives a half-width of
                ' about 9.7, so the bar starts near X+62 and is about 19 pixels wide. Positive
                ' Charge draws white.
                If Charge > 0 Then
                    CoilRect = New UIRectangle(New Point(CoilDisplayX + 72 - Charge * 4852.546609721134, CoilDisplayY + 45), New Size(Charge * 4852.546609721134 * 2, 4), Color.FromArgb(200, 255, 255, 255))
                    CoilRect.Draw()
                Else
                    ' Zero or negative Charge draws green. Here Charge times the constant is
                    ' negative, so adding it moves the left edge left, and Abs turns the width
                    ' positive. Charge -0.002 mirrors the example above, and zero gives a bar of
                    ' no width.
                    CoilRect = New UIRectangle(New Point(CoilDisplayX + 72 + Charge * 4852.546609721134, CoilDisplayY + 45), New Size(System.Math.Abs(Charge * 4852.546609721134 * 2), 4), Color.FromArgb(200, 0, 255, 0))
                    CoilRect.Draw()
                End If
            Else
                ' With the engine off, a "P" sits where the speed would be unless the vehicle is
                ' recharging. In that case the 32-pixel charging icon at X+56 takes that spot,
                ' centred on X+72.
                If (Not (Recharge(Game.Player.Character.LastVehicle))) Then
                    CoilText = New UIText("P", New Point(CoilDisplayX + 72, CoilDisplayY - 8), 1.0, Color.FromArgb(200, 255, 255, 255), GTA.Font.ChaletLondon, True)
                    CoilText.Draw()
                Else
                    UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Charging.png", 0, 1, 100, New Point(CoilDisplayX + 56, CoilDisplayY + 2), New Size(32, 32), 0.0, Color.FromArgb(200, 255, 255, 255))
                End If
            End If
        Else
            ' Imperial branch, same layout. Speed times 2.237 gives mph, so 20 becomes 44.
            If (Game.Player.Character.LastVehicle.EngineRunning) Then
                CoilText = New UIText(CInt(Game.Player.Character.LastVehicle.Speed * 2.237).ToString, New Point(CoilDisplayX + 72, CoilDisplayY - 8), 1.0, Color.FromArgb(200, 255, 255, 255), GTA.Font.ChaletLondon, True)
                CoilText.Draw()
                CoilText = New UIText("MPH", New Point(CoilDisplayX + 72, CoilDisplayY + 32), 0.2, Color.FromArgb(200, 150, 150, 150), GTA.Font.ChaletLondon, True)
                CoilText.Draw()
                If Charge > 0 Then
                    CoilRect = New UIRectangle(New Point(CoilDisplayX + 72 - Charge * 4852.546609721134, CoilDisplayY + 45), New Size(Charge * 4852.546609721134 * 2, 4), Color.FromArgb(200, 255, 255, 255))
                    CoilRect.Draw()
                Else
                    CoilRect = New UIRectangle(New Point(CoilDisplayX + 72 + Charge * 4852.546609721134, CoilDisplayY + 45), New Size(System.Math.Abs(Charge * 4852.546609721134 * 2), 4), Color.FromArgb(200, 0, 255, 0))
                    CoilRect.Draw()
                End If

            Else
                If (Not (Recharge(Game.Player.Character.LastVehicle))) Then
                    CoilText = New UIText("P", New Point(CoilDisplayX + 72, CoilDisplayY - 8), 1.0, Color.FromArgb(200, 255, 255, 255), GTA.Font.ChaletLondon, True)
                    CoilText.Draw()
                Else
                    UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Charging.png", 0, 1, 100, New Point(CoilDisplayX + 56, CoilDisplayY + 2), New Size(32, 32), 0.0, Color.FromArgb(200, 255, 255, 255))
                End If
            End If
        End If


        ' The logo and the "Coil" label are drawn on every call, whatever the vehicle state. The
        ' label is left-aligned (False) just right of the 15-pixel logo.
        UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Logo.png", 0, 1, 100, New Point(CoilDisplayX + 2, CoilDisplayY + 53), New Size(15, 15), 0.0, Color.FromArgb(200, 255, 255, 255))
        CoilText = New UIText("Coil", New Point(CoilDisplayX + 17, CoilDisplayY + 50), 0.4, Color.FromArgb(200, 150, 150, 150), GTA.Font.HouseScript, False)
        CoilText.Draw()

        ' Remote and autopilot messages override the low-battery message, and autopilot wins if
        ' both flags are set.
        If RemoteOn Then
            statusText = "Remote ON"
        End If

        If AutopilotOn Then
            statusText = "Autopilot ON"
        End If

        ' Charging overrides the earlier messages, and Supercharging replaces it only while
        ' FastCharge also holds for the vehicle.
        If Recharge(Game.Player.Character.LastVehicle) Then
            statusText = "Charging"
            If FastCharge(Game.Player.Character.LastVehicle) Then
                statusText = "Supercharging"
            End If
        End If

        ' The four door icons tile a 2-by-2 grid of 63-pixel cells, with columns at X+9 and X+72
        ' and rows at Y+68 and Y+131. Each door shows either its open or its closed picture. Any
        ' open door sets the top-priority status.
        If Game.Player.Character.LastVehicle.IsDoorOpen(VehicleDoor.FrontLeftDoor) Then
            statusText = "Door open"
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_open_fl.png", 0, 1, 100, New Point(CoilDisplayX + 9, CoilDisplayY + 68), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//FRONT LEFT DOOR
        Else
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_closed_fl.png", 0, 1, 100, New Point(CoilDisplayX + 9, CoilDisplayY + 68), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//FRONT LEFT DOOR CLOSED
        End If
        If Game.Player.Character.LastVehicle.IsDoorOpen(VehicleDoor.FrontRightDoor) Then
            statusText = "Door open"
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_open_fr.png", 0, 1, 100, New Point(CoilDisplayX + 72, CoilDisplayY + 68), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//RIGHT DOOR OPEN FRONT
        Else
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_closed_fr.png", 0, 1, 100, New Point(CoilDisplayX + 72, CoilDisplayY + 68), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//RIGHT DOOR CLOSED FRONT
        End If
        If Game.Player.Character.LastVehicle.IsDoorOpen(VehicleDoor.BackLeftDoor) Then
            statusText = "Door open"
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_open_rl.png", 0, 1, 100, New Point(CoilDisplayX + 9, CoilDisplayY + 131), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//DOOR OPEN REAR LEFT
        Else
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_closed_rl.png", 0, 1, 100, New Point(CoilDisplayX + 9, CoilDisplayY + 131), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//DOOR CLOSED REAR LEFT
        End If
        If Game.Player.Character.LastVehicle.IsDoorOpen(VehicleDoor.BackRightDoor) Then
            statusText = "Door open"
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_open_rr.png", 0, 1, 100, New Point(CoilDisplayX + 72, CoilDisplayY + 131), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//REAR RIGHT DOOR OPEN
        Else
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_closed_rr.png", 0, 1, 100, New Point(CoilDisplayX + 72, CoilDisplayY + 131), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//REAR RIGHT DOOR CLOSED
        End If

        ' Status line centred under the door grid. When no condition matched it draws the empty
        ' string, so the line is blank.
        CoilText = New UIText(statusText, New Point(CoilDisplayX + 72, CoilDisplayY + 202), 0.66, Color.FromArgb(200, 255, 255, 255), GTA.Font.Monospace, True)
        CoilText.Draw()

        ' Range readout, drawn only for these two models in this variant.
        If Game.Player.Character.LastVehicle.Model = "raiden" Or Game.Player.Character.LastVehicle.Model = "taranis" Then
            If MetricUnits Then

                If Recharge(Game.Player.Character.LastVehicle) Then
                    ' While recharging the readout shows the charge level as a whole percentage
                    ' instead of a distance.
                    CoilText = New UIText(CInt(Fuel(Game.Player.Character.LastVehicle)).ToString & "%", New Point(CoilDisplayX + 94, CoilDisplayY + 241), 0.38, Color.FromArgb(200, 150, 150, 150), GTA.Font.ChaletLondon, True)
                    CoilText.Draw()
                Else
                    ' Range treats Fuel as a percentage of EcarRange. For example, Fuel 50 with
                    ' EcarRange 300 gives 150 km, and CInt rounds the result.
                    CoilText = New UIText(CInt(Fuel(Game.Player.Character.LastVehicle) * Me.EcarRange / 100).ToString & "km", New Point(CoilDisplayX + 94, CoilDisplayY + 241), 0.38, Color.FromArgb(200, 150, 150, 150), GTA.Font.ChaletLondon, True) '//METRIC KM
                    CoilText.Draw()
                End If

            Else

                If Recharge(Game.Player.Character.LastVehicle) Then
                    CoilText = New UIText(CInt(Fuel(Game.Player.Character.LastVehicle)).ToString & "%", New Point(CoilDisplayX + 94, CoilDisplayY + 241), 0.38, Color.FromArgb(200, 150, 150, 150), GTA.Font.ChaletLondon, True)
                    CoilText.Draw()
                Else
                    ' Multiplying by 0.6214 converts the same range to miles, so Fuel 50 with
                    ' EcarRange 300 gives about 93 mi.
                    CoilText = New UIText(CInt(Fuel(Game.Player.Character.LastVehicle) * Me.EcarRange * 0.6214 / 100).ToString & "mi", New Point(CoilDisplayX + 94, CoilDisplayY + 241), 0.38, Color.FromArgb(200, 150, 150, 150), GTA.Font.ChaletLondon, True) '//IMPERIAL MILES
                    CoilText.Draw()
                End If

            End If
        End If

        ' Three lock states count as locked for the icon, and every other state shows the unlocked
        ' icon.
        If Game.Player.Character.LastVehicle.LockStatus = VehicleLockStatus.Locked Or Game.Player.Character.LastVehicle.LockStatus = VehicleLockStatus.LockedForPlayer Or Game.Player.Character.LastVehicle.LockStatus = VehicleLockStatus.CannotBeTriedToEnter Then
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Locked.png", 0, 1, 100, New Point(CoilDisplayX + 4, CoilDisplayY + 238), New Size(20, 20), 0.0, Color.FromArgb(200, 255, 255, 255))
        Else
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Unlocked.png", 0, 1, 100, New Point(CoilDisplayX + 4, CoilDisplayY + 238), New Size(20, 20), 0.0, Color.FromArgb(200, 255, 255, 255)) 'UNLOCKED LOGO
        End If

        ' Battery gauge: an 18 by 9 grey body at X+120, Y+249 plus a 2 by 5 tip to its right. The
        ' grey outline is drawn first and the coloured fill goes on top.
        If Game.Player.Character.LastVehicle.Model = "raiden" Or Game.Player.Character.LastVehicle.Model = "taranis" Then
            CoilRect = New UIRectangle(New Point(CoilDisplayX + 120, CoilDisplayY + 249), New Size(18, 9), Color.FromArgb(100, 150, 150, 150))
            CoilRect.Draw()
            CoilRect = New UIRectangle(New Point(CoilDisplayX + 138, CoilDisplayY + 251), New Size(2, 5), Color.FromArgb(100, 150, 150, 150))
            CoilRect.Draw()
            ' Below 90 the fill width is Fuel times 18 / 90, so Fuel 45 fills 9 pixels. The fill
            ' is green above 15 and red at 15 or below.
            If (Fuel(Game.Player.Character.LastVehicle) < 90) Then
                If (Fuel(Game.Player.Character.LastVehicle) > 15) Then
                    CoilRect = New UIRectangle(New Point(CoilDisplayX + 120, CoilDisplayY + 249), New Size(Fuel(Game.Player.Character.LastVehicle) * 18 / 90, 9), Color.FromArgb(150, 0, 255, 0))
                    CoilRect.Draw()
                Else
                    CoilRect = New UIRectangle(New Point(CoilDisplayX + 120, CoilDisplayY + 249), New Size(Fuel(Game.Player.Character.LastVehicle) * 18 / 90, 9), Color.FromArgb(150, 255, 0, 0))
                    CoilRect.Draw()
                End If
            Else
                ' At 90 or more the body is drawn full, and the tip fills by (Fuel - 90) times 2 /
                ' 10. Fuel 95 fills 1 pixel of the tip and 100 fills both.
                CoilRect = New UIRectangle(New Point(CoilDisplayX + 120, CoilDisplayY + 249), New Size(18, 9), Color.FromArgb(150, 0, 255, 0))
                CoilRect.Draw()
                CoilRect = New UIRectangle(New Point(CoilDisplayX + 138, CoilDisplayY + 251), New Size((Fuel(Game.Player.Character.LastVehicle) - 90) * 2 / 10, 5), Color.FromArgb(150, 0, 255, 0))
                CoilRect.Draw()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Dark-on-light counterpart of CoilDisplayBlack, with the same layout, offsets, thresholds and
    ''' status priority. It uses black and dark-grey text, the _Black charging and lock textures, a
    ''' black positive power bar, and an opaquer white background. The range readout and battery
    ''' gauge also accept CoilModel1, CoilModel2 and CoilModel3.
    ''' </summary>
    Sub CoilDisplay()
        ' As above, each later matching check overwrites statusText, and an open door has the last
        ' word.
        Dim statusText = ""

        ' White background at alpha 150, opaquer than the black variant's 100, so the dark text
        ' stays readable.
        CoilRect = New UIRectangle(New Point(CoilDisplayX, CoilDisplayY), New Size(144, 262), Color.FromArgb(150, 255, 255, 255))
        CoilRect.Draw()

        If (Me.Fuel(Game.Player.Character.LastVehicle) < 15) Then
            statusText = "Battery low"
        End If
        If MetricUnits Then
            If (Game.Player.Character.LastVehicle.EngineRunning) Then
                ' Speed in km/h drawn in near-black, so 20 becomes 72.
                CoilText = New UIText(CInt(Game.Player.Character.LastVehicle.Speed * 3.6).ToString, New Point(CoilDisplayX + 72, CoilDisplayY - 8), 1.0, Color.FromArgb(200, 0, 0, 0), GTA.Font.ChaletLondon, True)
                CoilText.Draw()
                CoilText = New UIText("KM/H", New Point(CoilDisplayX + 72, CoilDisplayY + 32), 0.2, Color.FromArgb(200, 100, 100, 100), GTA.Font.ChaletLondon, True)
                CoilText.Draw()
                If Charge > 0 Then
                    ' A positive Charge bar is black here so it contrasts with the white box. The
                    ' zero-or-negative bar stays green in both variants.
                    CoilRect = New UIRectangle(New Point(CoilDisplayX + 72 - Charge * 4852.546609721134, CoilDisplayY + 45), New Size(Charge * 4852.546609721134 * 2, 4), Color.FromArgb(200, 0, 0, 0))
                    CoilRect.Draw()
                Else
                    ' Zero or negative Charge, mirrored through Abs, with the same geometry as the
                    ' black variant.
                    CoilRect = New UIRectangle(New Point(CoilDisplayX + 72 + Charge * 4852.546609721134, CoilDisplayY + 45), New Size(System.Math.Abs(Charge * 4852.546609721134 * 2), 4), Color.FromArgb(200, 0, 255, 0))
                    CoilRect.Draw()
                End If
            Else
                ' "P" while parked and not recharging, otherwise the black charging icon centred
                ' on X+72.
                If (Not (Recharge(Game.Player.Character.LastVehicle))) Then
                    CoilText = New UIText("P", New Point(CoilDisplayX + 72, CoilDisplayY - 8), 1.0, Color.FromArgb(200, 0, 0, 0), GTA.Font.ChaletLondon, True)
                    CoilText.Draw()
                Else
                    UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Charging_Black.png", 0, 1, 100, New Point(CoilDisplayX + 56, CoilDisplayY + 2), New Size(32, 32), 0.0, Color.FromArgb(200, 255, 255, 255))
                End If
            End If
        Else
            If (Game.Player.Character.LastVehicle.EngineRunning) Then
                ' Imperial speed uses the same 2.237 factor.
                CoilText = New UIText(CInt(Game.Player.Character.LastVehicle.Speed * 2.237).ToString, New Point(CoilDisplayX + 72, CoilDisplayY - 8), 1.0, Color.FromArgb(200, 0, 0, 0), GTA.Font.ChaletLondon, True)
                CoilText.Draw()
                CoilText = New UIText("MPH", New Point(CoilDisplayX + 72, CoilDisplayY + 32), 0.2, Color.FromArgb(200, 100, 100, 100), GTA.Font.ChaletLondon, True)
                CoilText.Draw()
                If Charge > 0 Then
                    CoilRect = New UIRectangle(New Point(CoilDisplayX + 72 - Charge * 4852.546609721134, CoilDisplayY + 45), New Size(Charge * 4852.546609721134 * 2, 4), Color.FromArgb(200, 0, 0, 0))
                    CoilRect.Draw()
                Else
                    ' Negative branch of the power bar in the imperial layout.
                    CoilRect = New UIRectangle(New Point(CoilDisplayX + 72 + Charge * 4852.546609721134, CoilDisplayY + 45), New Size(System.Math.Abs(Charge * 4852.546609721134 * 2), 4), Color.FromArgb(200, 0, 255, 0))
                    CoilRect.Draw()
                End If
            Else
                ' Parked indicator for the imperial layout, using the same rule as the metric one.
                If (Not (Recharge(Game.Player.Character.LastVehicle))) Then
                    CoilText = New UIText("P", New Point(CoilDisplayX + 72, CoilDisplayY - 8), 1.0, Color.FromArgb(200, 0, 0, 0), GTA.Font.ChaletLondon, True)
                    CoilText.Draw()
                Else
                    UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Charging_Black.png", 0, 1, 100, New Point(CoilDisplayX + 56, CoilDisplayY + 2), New Size(32, 32), 0.0, Color.FromArgb(200, 255, 255, 255))
                End If
            End If
        End If

        ' The logo is shared between both variants, and only the label colour differs.
        UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Logo.png", 0, 1, 100, New Point(CoilDisplayX + 2, CoilDisplayY + 53), New Size(15, 15), 0.0, Color.FromArgb(200, 255, 255, 255))
        CoilText = New UIText("Coil", New Point(CoilDisplayX + 17, CoilDisplayY + 50), 0.4, Color.FromArgb(200, 100, 100, 100), GTA.Font.HouseScript, False)
        CoilText.Draw()

        ' Remote, then autopilot, then charging each override the earlier messages.
        If RemoteOn Then
            statusText = "Remote ON"
        End If

        If AutopilotOn Then
            statusText = "Autopilot ON"
        End If

        If Recharge(Game.Player.Character.LastVehicle) Then
            statusText = "Charging"
            If FastCharge(Game.Player.Character.LastVehicle) Then
                statusText = "Supercharging"
            End If
        End If

        ' Door grid identical to the black variant. The door images are the same files in both
        ' schemes.
        If Game.Player.Character.LastVehicle.IsDoorOpen(VehicleDoor.FrontLeftDoor) Then
            statusText = "Door open"
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_open_fl.png", 0, 1, 100, New Point(CoilDisplayX + 9, CoilDisplayY + 68), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//FRONT LEFT DOOR
        Else
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_closed_fl.png", 0, 1, 100, New Point(CoilDisplayX + 9, CoilDisplayY + 68), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//FRONT LEFT DOOR CLOSED
        End If
        If Game.Player.Character.LastVehicle.IsDoorOpen(VehicleDoor.FrontRightDoor) Then
            statusText = "Door open"
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_open_fr.png", 0, 1, 100, New Point(CoilDisplayX + 72, CoilDisplayY + 68), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//RIGHT DOOR OPEN FRONT
        Else
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_closed_fr.png", 0, 1, 100, New Point(CoilDisplayX + 72, CoilDisplayY + 68), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//RIGHT DOOR CLOSED FRONT
        End If
        If Game.Player.Character.LastVehicle.IsDoorOpen(VehicleDoor.BackLeftDoor) Then
            statusText = "Door open"
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_open_rl.png", 0, 1, 100, New Point(CoilDisplayX + 9, CoilDisplayY + 131), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//DOOR OPEN REAR LEFT
        Else
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_closed_rl.png", 0, 1, 100, New Point(CoilDisplayX + 9, CoilDisplayY + 131), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//DOOR CLOSED REAR LEFT
        End If
        If Game.Player.Character.LastVehicle.IsDoorOpen(VehicleDoor.BackRightDoor) Then
            statusText = "Door open"
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_open_rr.png", 0, 1, 100, New Point(CoilDisplayX + 72, CoilDisplayY + 131), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//REAR RIGHT DOOR OPEN
        Else
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Door_closed_rr.png", 0, 1, 100, New Point(CoilDisplayX + 72, CoilDisplayY + 131), New Size(63, 63), 0.0, Color.FromArgb(200, 255, 255, 255)) '//REAR RIGHT DOOR CLOSED
        End If

        ' Status line in black. It stays empty when nothing applies.
        CoilText = New UIText(statusText, New Point(CoilDisplayX + 72, CoilDisplayY + 202), 0.66, Color.FromArgb(200, 0, 0, 0), GTA.Font.Monospace, True)
        CoilText.Draw()

        ' Besides the two built-in models, any vehicle whose model equals one of the three
        ' configurable CoilModel fields also gets the range readout.
        If Game.Player.Character.LastVehicle.Model = "raiden" Or Game.Player.Character.LastVehicle.Model = "taranis" Or Game.Player.Character.LastVehicle.Model = CoilModel1 Or Game.Player.Character.LastVehicle.Model = CoilModel2 Or Game.Player.Character.LastVehicle.Model = CoilModel3 Then
            If MetricUnits Then

                If Recharge(Game.Player.Character.LastVehicle) Then
                    CoilText = New UIText(CInt(Fuel(Game.Player.Character.LastVehicle)).ToString & "%", New Point(CoilDisplayX + 94, CoilDisplayY + 241), 0.38, Color.FromArgb(200, 100, 100, 100), GTA.Font.ChaletLondon, True)
                    CoilText.Draw()
                Else
                    ' Metric range is Fuel times EcarRange / 100, rounded by CInt.
                    CoilText = New UIText(CInt(Fuel(Game.Player.Character.LastVehicle) * Me.EcarRange / 100).ToString & "km", New Point(CoilDisplayX + 94, CoilDisplayY + 241), 0.38, Color.FromArgb(200, 100, 100, 100), GTA.Font.ChaletLondon, True) '//METRIC KM
                    CoilText.Draw()
                End If

            Else

                If Recharge(Game.Player.Character.LastVehicle) Then
                    CoilText = New UIText(CInt(Fuel(Game.Player.Character.LastVehicle)).ToString & "%", New Point(CoilDisplayX + 94, CoilDisplayY + 241), 0.38, Color.FromArgb(200, 100, 100, 100), GTA.Font.ChaletLondon, True)
                    CoilText.Draw()
                Else
                    ' Imperial range applies the 0.6214 km-to-mile factor to the same figure.
                    CoilText = New UIText(CInt(Fuel(Game.Player.Character.LastVehicle) * Me.EcarRange * 0.6214 / 100).ToString & "mi", New Point(CoilDisplayX + 94, CoilDisplayY + 241), 0.38, Color.FromArgb(200, 100, 100, 100), GTA.Font.ChaletLondon, True) '//IMPERIAL MILES
                    CoilText.Draw()
                End If

            End If
        End If

        If Game.Player.Character.LastVehicle.LockStatus = VehicleLockStatus.Locked Or Game.Player.Character.LastVehicle.LockStatus = VehicleLockStatus.LockedForPlayer Or Game.Player.Character.LastVehicle.LockStatus = VehicleLockStatus.CannotBeTriedToEnter Then
            ' The same three lock states select the locked icon, here in its _Black version.
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Locked_Black.png", 0, 1, 100, New Point(CoilDisplayX + 4, CoilDisplayY + 238), New Size(20, 20), 0.0, Color.FromArgb(200, 255, 255, 255))
        Else
            UI.DrawTexture(".\\scripts\\FuelReloaded3\\Images\\Unlocked_Black.png", 0, 1, 100, New Point(CoilDisplayX + 4, CoilDisplayY + 238), New Size(20, 20), 0.0, Color.FromArgb(200, 255, 255, 255)) 'UNLOCKED LOGO
        End If

        ' The battery gauge uses the same extended model list as the range readout.
        If Game.Player.Character.LastVehicle.Model = "raiden" Or Game.Player.Character.LastVehicle.Model = "taranis" Or Game.Player.Character.LastVehicle.Model = CoilModel1 Or Game.Player.Character.LastVehicle.Model = CoilModel2 Or Game.Player.Character.LastVehicle.Model = CoilModel3 Then
            ' Gauge outline in mid-grey for contrast on the white box. The fill colours and widths
            ' follow the same rules as in the black variant.
            CoilRect = New UIRectangle(New Point(CoilDisplayX + 120, CoilDisplayY + 249), New Size(18, 9), Color.FromArgb(100, 100, 100, 100))
            CoilRect.Draw()
            CoilRect = New UIRectangle(New Point(CoilDisplayX + 138, CoilDisplayY + 251), New Size(2, 5), Color.FromArgb(100, 100, 100, 100))
            CoilRect.Draw()
            ' Proportional fill below 90 (Fuel 45 gives 9 pixels), red at 15 or below.
            If (Fuel(Game.Player.Character.LastVehicle) < 90) Then
                If (Fuel(Game.Player.Character.LastVehicle) > 15) Then
                    CoilRect = New UIRectangle(New Point(CoilDisplayX + 120, CoilDisplayY + 249), New Size(Fuel(Game.Player.Character.LastVehicle) * 18 / 90, 9), Color.FromArgb(150, 0, 255, 0))
                    CoilRect.Draw()
                Else
                    CoilRect = New UIRectangle(New Point(CoilDisplayX + 120, CoilDisplayY + 249), New Size(Fuel(Game.Player.Character.LastVehicle) * 18 / 90, 9), Color.FromArgb(150, 255, 0, 0))
                    CoilRect.Draw()
                End If
            Else
                ' A full body plus the tip fill (Fuel - 90) times 2 / 10 for levels of 90 and
                ' above.
                CoilRect = New UIRectangle(New Point(CoilDisplayX + 120, CoilDisplayY + 249), New Size(18, 9), Color.FromArgb(150, 0, 255, 0))
                CoilRect.Draw()
                CoilRect = New UIRectangle(New Point(CoilDisplayX + 138, CoilDisplayY + 251), New Size((Fuel(Game.Player.Character.LastVehicle) - 90) * 2 / 10, 5), Color.FromArgb(150, 0, 255, 0))
                CoilRect.Draw()
            End If

        End If

    End Sub

End Class
