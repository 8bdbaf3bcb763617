' Builds, draws and settles the fuel HUD for the player's vehicle, and resets the script's refuel
' state when the player is on foot or blips are switched off. UpdateFuelHud turns the fuel
' readings into cached rectangles (rect1 for the box, rect2 and rect3 for the bars) and a range
' text. DrawFuelHud only draws those cached objects and shows the refuel or recharge prompt, so
' UpdateFuelHud must run at least once before anything appears. Paying turns the pending bills
' (sum, sumf and the per-vehicle Summary and SummaryECar) into a deduction from the player's
' money. RanOutOfFuel switches off the engine of a saved vehicle whose tanks are empty.
Imports System.Drawing
Imports System.Windows.Forms
Imports GTA
Imports GTA.Math
Imports GTA.Native
Imports System.Media

Partial Public Class FuelReloaded3
    Inherits Script

    ''' <summary>
    ''' Rebuilds the gauge rectangles and the range text from the current fuel values. DrawFuelHud
    ''' draws nothing until it has run once.
    ''' </summary>
    Public Sub UpdateFuelHud()
        Dim playerPed As Ped = Game.Player.Character
        If playerPed Is Nothing OrElse Not playerPed.IsInVehicle Then
            Return
        End If
        Dim lastVehicle As Vehicle = playerPed.CurrentVehicle
        If lastVehicle Is Nothing Then
            Return
        End If
        ' ran holds the full-tank range for the vehicle type. It stays 0 if VehicleType returns a
        ' value outside 1 to 8 that is not 0, and then the range text reads 0km or 0mi.
        Dim ran As Single
        If Game.Player.Character.IsInVehicle Then
            ' Only the driver gets a rebuilt gauge, so a passenger's rectangles keep whatever was
            ' built last. VB's And evaluates both operands, so GetPedOnSeat is called even when
            ' VehicleType is 0.
            If VehicleType(Game.Player.Character.LastVehicle) <> 0 And Game.Player.Character.LastVehicle.GetPedOnSeat(VehicleSeat.Driver) = Game.Player.Character Then

                ' In single-gauge mode, type 7 shows the average of both sources in one bar. Every
                ' other type shows its primary reading.
                If OneGauge Then
                    If VehicleType(Game.Player.Character.LastVehicle) = 7 Then
                        ' Convert.ToInt16 rounds half to even. A primary of 81 and a secondary of
                        ' 40 give 60.5, which becomes 60. A reading outside the Int16 range would
                        ' throw an OverflowException.
                        GaugeStep = Convert.ToInt16((Me(Game.Player.Character.LastVehicle) + SecondaryFuel(Game.Player.Character.LastVehicle)) / 2)
                    Else
                        GaugeStep = Convert.ToInt16(Me(Game.Player.Character.LastVehicle))
                    End If
                    ' rect1 is the full-size background box in color1. The bar rectangles are
                    ' drawn over it.
                    GaugePosition1 = New Point(GasBoxX, GasBoxY)
                    size1 = New Size(GasBoxWidth, GasBoxHeight)
                    rect1 = New UIRectangle(GaugePosition1, size1, color1)
                    ' The bar is inset by 1 px, and its height GasBoxHeight - 2 leaves a 1 px
                    ' border at the top and bottom.
                    GaugePosition2 = New Point(GasBoxX + 1, GasBoxY + 1)
                    ' Width scales so that a reading of 100 fills the box. With GasBoxWidth = 200
                    ' and GaugeStep = 50 the bar is 100 px. GasBoxWidth * GaugeStep is an Int16
                    ' product, so it must stay within 32767, which means GasBoxWidth at most 327
                    ' for a full gauge.
                    ' The Double quotient is rounded to an Integer for Size.
                    size2 = New Size((GasBoxWidth * GaugeStep) / 100, GasBoxHeight - 2)
                    ' When fuel is not low, the bar color follows the type: 6 uses color4, 7 uses
                    ' color6, 8 uses color7 and all others use color2.
                    If LowFuelFlag = False Then
                        If VehicleType(Game.Player.Character.LastVehicle) = 6 Then
                            rect2 = New UIRectangle(GaugePosition2, size2, color4)
                        Else
                            If VehicleType(Game.Player.Character.LastVehicle) = 7 Then
                                rect2 = New UIRectangle(GaugePosition2, size2, color6)
                            Else
                                If VehicleType(Game.Player.Character.LastVehicle) = 8 Then
                                    rect2 = New UIRectangle(GaugePosition2, size2, color7)
                                Else
                                    rect2 = New UIRectangle(GaugePosition2, size2, color2)
                                End If
                            End If
                        End If
                    End If
                    ' Because LowFuelFlag is a Boolean tested twice, exactly one of the two color
                    ' blocks runs. When fuel is low, color3 replaces the type color.
                    If LowFuelFlag = True Then
                        rect2 = New UIRectangle(GaugePosition2, size2, color3)
                    End If
                    ' The low-fuel text is shown only for enabled vehicles. The bar rectangles are
                    ' still rebuilt for other vehicles.
                    If IsVehicleEnabled(Game.Player.Character.LastVehicle) Then
                        ' The low-fuel text is held back while any station prompt or a refuel is
                        ' active, so it never competes with the prompt DrawFuelHud shows.
                        If LowFuelHint = True And LowFuelFlag = True And DriverHintCar = False And DriverHintBike = False And DriverHintPlane = False And DriverHintHeli = False And DriverHintBoat = False And DriverHintEcar = False And DriverHintMethanol = False And Refueling = False Then
                            Dim lf As String
                            Dim ranout As String
                            ' The wording follows the type: type 6 gets battery text, type 7 gets
                            ' energy text and every other type gets fuel text.
                            If VehicleType(Game.Player.Character.LastVehicle) <> 6 Then
                                If VehicleType(Game.Player.Character.LastVehicle) <> 7 Then
                                    lf = "Low fuel."
                                    ranout = "No fuel."
                                Else
                                    lf = "Low energy."
                                    ranout = "No energy."
                                End If
                            Else
                                lf = "Battery low."
                                ranout = "Battery empty."
                            End If
                            ' In single-gauge mode only the empty text is shown, and only while
                            ' the rounded reading is 0. For type 7, a primary of 0.6 and a
                            ' secondary of 0.2 average to 0.4, which rounds to 0 and shows "No
                            ' energy.".
                            If GaugeStep = 0 Then
                                DisplayHelpTextThisFrame(ranout)
                            End If
                        End If
                    End If

                Else

                    ' Types 7 and 8 split the box into two half bars: the primary on the left and
                    ' SecondaryFuel on the right.
                    If VehicleType(Game.Player.Character.LastVehicle) = 7 Or VehicleType(Game.Player.Character.LastVehicle) = 8 Then
                        ' Each half bar gets its own rounded reading, so the primary and the
                        ' secondary can differ.
                        GaugeStep = Convert.ToInt16(Me(Game.Player.Character.LastVehicle))
                        GaugeStepSecondary = Convert.ToInt16(SecondaryFuel(Game.Player.Character.LastVehicle))
                        GaugePosition1 = New Point(GasBoxX, GasBoxY)
                        size1 = New Size(GasBoxWidth, GasBoxHeight)
                        rect1 = New UIRectangle(GaugePosition1, size1, color1)
                        GaugePosition2 = New Point(GasBoxX + 1, GasBoxY + 1)
                        ' Dividing by 200 caps each half bar at half the box width. With
                        ' GasBoxWidth = 200, a full primary tank is 100 px.
                        size2 = New Size((GasBoxWidth * GaugeStep) / 200, GasBoxHeight - 2)
                        ' The secondary bar starts at the box midpoint plus the 1 px border. With
                        ' GasBoxWidth = 200 it starts at GasBoxX + 101.
                        GaugePosition3 = New Point(GasBoxX + 1 + (GasBoxWidth / 2), GasBoxY + 1)
                        ' The secondary bar uses the same half-width scale as the primary bar. A
                        ' full secondary tank reaches the right edge of the box minus the border.
                        size3 = New Size((GasBoxWidth * GaugeStepSecondary) / 200, GasBoxHeight - 2)
                        ' When fuel is not low, the primary half uses color2 for type 7 and color7
                        ' for type 8. The secondary half always uses color4 unless it is low.
                        If LowFuelFlag = False Then
                            If VehicleType(Game.Player.Character.LastVehicle) = 7 Then
                                rect2 = New UIRectangle(GaugePosition2, size2, color2)
                            Else
                                If VehicleType(Game.Player.Character.LastVehicle) = 8 Then
                                    rect2 = New UIRectangle(GaugePosition2, size2, color7)
                                End If
                            End If
                        End If
                        If LowFuelFlagSecondary = False Then
                            rect3 = New UIRectangle(GaugePosition3, size3, color4)
                        End If
                        ' The low flags override each half on its own. A low primary turns only
                        ' the left bar to color3.
                        If LowFuelFlag = True Then
                            rect2 = New UIRectangle(GaugePosition2, size2, color3)
                        End If
                        If LowFuelFlagSecondary = True Then
                            rect3 = New UIRectangle(GaugePosition3, size3, color3)
                        End If
                        If IsVehicleEnabled(Game.Player.Character.LastVehicle) Then
                            ' In dual mode the hint needs both low flags set. A low primary with
                            ' fuel left in the secondary shows no text.
                            If LowFuelHint = True And LowFuelFlag = True And LowFuelFlagSecondary = True And DriverHintCar = False And DriverHintBike = False And DriverHintPlane = False And DriverHintHeli = False And DriverHintBoat = False And DriverHintEcar = False And DriverHintMethanol = False And Refueling = False Then
                                Dim lf As String
                                Dim ranout As String
                                ' Dual mode always uses the fuel wording, whatever the type.
                                lf = "Low fuel."
                                ranout = "No fuel."
                                ' The low text appears only while the rounded primary reading is
                                ' exactly 15, 7, 4, 2 or 1. As fuel drains, it shows at those
                                ' steps and not at the readings between them.
                                If GaugeStep = 15 Then
                                    DisplayHelpTextThisFrame(lf)
                                End If
                                If GaugeStep = 7 Then
                                    DisplayHelpTextThisFrame(lf)
                                End If
                                If GaugeStep = 4 Then
                                    DisplayHelpTextThisFrame(lf)
                                End If
                                If GaugeStep = 2 Then
                                    DisplayHelpTextThisFrame(lf)
                                End If
                                If GaugeStep = 1 Then
                                    DisplayHelpTextThisFrame(lf)
                                End If
                                ' The empty text shows when the primary rounds to 0, as long as
                                ' both low flags are still set.
                                If GaugeStep = 0 Then
                                    DisplayHelpTextThisFrame(ranout)
                                End If
                            End If
                        End If
                    Else
                        ' Types other than 7 and 8 have one source, so the bar uses the full-width
                        ' scale of 100, as in single-gauge mode.
                        GaugeStep = Convert.ToInt16(Me(Game.Player.Character.LastVehicle))
                        GaugePosition1 = New Point(GasBoxX, GasBoxY)
                        size1 = New Size(GasBoxWidth, GasBoxHeight)
                        rect1 = New UIRectangle(GaugePosition1, size1, color1)
                        GaugePosition2 = New Point(GasBoxX + 1, GasBoxY + 1)
                        size2 = New Size((GasBoxWidth * GaugeStep) / 100, GasBoxHeight - 2)
                        ' Type 6 uses color4 here, the same color as the secondary half bar of
                        ' types 7 and 8. Every other type uses color2.
                        If LowFuelFlag = False Then
                            If VehicleType(Game.Player.Character.LastVehicle) = 6 Then
                                rect2 = New UIRectangle(GaugePosition2, size2, color4)
                            Else
                                rect2 = New UIRectangle(GaugePosition2, size2, color2)
                            End If
                        End If
                        If LowFuelFlag = True Then
                            rect2 = New UIRectangle(GaugePosition2, size2, color3)
                        End If
                        If IsVehicleEnabled(Game.Player.Character.LastVehicle) Then
                            If LowFuelHint = True And LowFuelFlag = True And DriverHintCar = False And DriverHintBike = False And DriverHintPlane = False And DriverHintHeli = False And DriverHintBoat = False And DriverHintEcar = False And DriverHintMethanol = False And Refueling = False Then
                                Dim lf As String
                                Dim ranout As String
                                ' Type 7 never reaches this branch, so only the battery wording
                                ' and the fuel wording are needed.
                                If VehicleType(Game.Player.Character.LastVehicle) <> 6 Then
                                    lf = "Low fuel."
                                    ranout = "No fuel."
                                Else
                                    lf = "Battery low."
                                    ranout = "Battery empty."
                                End If
                                ' This list also includes 14, so with this layout the low text
                                ' shows at both 15 and 14, then at 7, 4, 2 and 1.
                                If GaugeStep = 15 Then
                                    DisplayHelpTextThisFrame(lf)
                                End If
                                If GaugeStep = 14 Then
                                    DisplayHelpTextThisFrame(lf)
                                End If
                                If GaugeStep = 7 Then
                                    DisplayHelpTextThisFrame(lf)
                                End If
                                If GaugeStep = 4 Then
                                    DisplayHelpTextThisFrame(lf)
                                End If
                                If GaugeStep = 2 Then
                                    DisplayHelpTextThisFrame(lf)
                                End If
                                If GaugeStep = 1 Then
                                    DisplayHelpTextThisFrame(lf)
                                End If
                                If GaugeStep = 0 Then
                                    DisplayHelpTextThisFrame(ranout)
                                End If
                            End If
                        End If
                    End If

                End If

                ' Each type maps to its full-tank range. The primary reading is treated as a
                ' percentage of that range.
                Select Case VehicleType(Game.Player.Character.LastVehicle)
                    Case 1
                        ran = FourwheelsRange
                    Case 2
                        ran = BikeRange
                    Case 3
                        ran = PlaneRange
                    Case 4
                        ran = HeliRange
                    Case 5
                        ran = BoatRange
                    Case 6
                        ran = EcarRange
                    Case 7
                        ran = HybridRange
                    Case 8
                        ran = MethanolRange
                End Select

                ' The distance uses only the primary reading, even for types 7 and 8. For example,
                ' a reading of 50 with ran = 600 gives 300km. In miles the same values give 50 *
                ' 600 * 0.6214 / 100 = 186.42, which CInt rounds to 186mi.
                If MetricUnits = True Then
                    DistanceLeftText = New UIText((CInt(Me(Game.Player.Character.LastVehicle) * ran / 100)).ToString + "km", New Point(DistanceLeftX, DistanceLeftY), DistanceLeftTextSize, Color.FromArgb(200, 255, 255, 255), GTA.Font.ChaletComprimeCologne, True, True, False)
                Else
                    DistanceLeftText = New UIText((CInt(Me(Game.Player.Character.LastVehicle) * ran * 0.6214 / 100)).ToString + "mi", New Point(DistanceLeftX, DistanceLeftY), DistanceLeftTextSize, Color.FromArgb(200, 255, 255, 255), GTA.Font.ChaletComprimeCologne, True, True, False)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Draws the rectangles and text that UpdateFuelHud cached, then shows the action prompt that
    ''' matches the current hint flags. The bars show the lengths and colors from the last
    ''' UpdateFuelHud run, so they go stale if that method is not called again.
    ''' </summary>
    Public Sub DrawFuelHud()

        Dim playerPed As Ped = Game.Player.Character

        If playerPed Is Nothing OrElse Not playerPed.IsInVehicle Then
            Return
        End If

        Dim lastVehicle As Vehicle = playerPed.CurrentVehicle

        If lastVehicle Is Nothing Then
            Return
        End If

        ' Nothing is drawn until UpdateFuelHud has built the range text.
        If DistanceLeftText IsNot Nothing Then
            ' Entity.Exists guards the LastVehicle calls below against a vehicle that no longer
            ' exists.
            If Game.Player.Character.IsInVehicle AndAlso Entity.Exists(Game.Player.Character.LastVehicle) Then
                ' As in UpdateFuelHud, only the driver sees the gauge and the prompts.
                If VehicleType(Game.Player.Character.LastVehicle) <> 0 And Game.Player.Character.LastVehicle.GetPedOnSeat(VehicleSeat.Driver) = Game.Player.Character Then
                    If OneGauge Then
                        ' Single-gauge mode draws only the box and one bar. Any rect3 left from an
                        ' earlier dual-mode build is skipped.
                        If IsVehicleEnabled(Game.Player.Character.LastVehicle) And rect1 IsNot Nothing Then
                            rect1.Draw()
                        End If
                        If IsVehicleEnabled(Game.Player.Character.LastVehicle) And rect2 IsNot Nothing Then
                            rect2.Draw()
                        End If
                    Else
                        ' Only types 7 and 8 draw rect3, the secondary half bar.
                        If VehicleType(Game.Player.Character.LastVehicle) = 7 Or VehicleType(Game.Player.Character.LastVehicle) = 8 Then
                            If IsVehicleEnabled(Game.Player.Character.LastVehicle) And rect1 IsNot Nothing Then
                                rect1.Draw()
                            End If
                            If IsVehicleEnabled(Game.Player.Character.LastVehicle) And rect2 IsNot Nothing Then
                                rect2.Draw()
                            End If
                            If IsVehicleEnabled(Game.Player.Character.LastVehicle) And rect3 IsNot Nothing Then
                                rect3.Draw()
                            End If
                        Else
                            ' Other types skip rect3, so a stale secondary bar from a previously
                            ' driven type 7 or 8 vehicle is never drawn over their bar.
                            If IsVehicleEnabled(Game.Player.Character.LastVehicle) And rect1 IsNot Nothing Then
                                rect1.Draw()
                            End If
                            If IsVehicleEnabled(Game.Player.Character.LastVehicle) And rect2 IsNot Nothing Then
                                rect2.Draw()
                            End If
                        End If
                    End If

                    ' The range text is drawn whether or not the vehicle is enabled. The
                    ' IsVehicleEnabled checks apply only to the bars.
                    DistanceLeftText.Draw()

                    ' There are three prompt sets. Without a custom key, ContextToRefuel picks
                    ' between the context-input prompt and the horn prompt. With a custom key, its
                    ' ToString name is written into the text.
                    If EnableCustomRefuelKey = False Then
                        If ContextToRefuel Then
                            ' ~INPUT_CONTEXT~ is a game help-text token that shows the button
                            ' bound to the context action. The flag checks are independent, so
                            ' several prompt calls can happen in the same frame.
                            If DriverHintCar Then
                                DisplayHelpTextThisFrame("Press ~INPUT_CONTEXT~ to refuel.")
                            End If
                            If DriverHintBike Then
                                DisplayHelpTextThisFrame("Press ~INPUT_CONTEXT~ to refuel.")
                            End If
                            If DriverHintPlane Then
                                DisplayHelpTextThisFrame("Press ~INPUT_CONTEXT~ to refuel.")
                            End If
                            If DriverHintHeli Then
                                DisplayHelpTextThisFrame("Press ~INPUT_CONTEXT~ to refuel.")
                            End If
                            If DriverHintBoat Then
                                DisplayHelpTextThisFrame("Press ~INPUT_CONTEXT~ to refuel.")
                            End If
                            If DriverHintEcar Then
                                DisplayHelpTextThisFrame("Press ~INPUT_CONTEXT~ to fast charge.")
                            End If
                            ' DriverHintEcarHybrid has its own recharge prompt, separate from the
                            ' fast-charge prompt of DriverHintEcar.
                            If DriverHintEcarHybrid Then
                                DisplayHelpTextThisFrame("Press ~INPUT_CONTEXT~ to recharge.")
                            End If
                            If DriverHintMethanol Then
                                DisplayHelpTextThisFrame("Press ~INPUT_CONTEXT~ to refuel methanol tank.")
                            End If
                            ' While a refuel runs, this prompt tells the player that the same
                            ' input stops it.
                            If Refueling Then
                                DisplayHelpTextThisFrame("Press ~INPUT_CONTEXT~ again to stop refueling.")
                            End If
                            ' Recharge and FastCharge are per-vehicle states. FastCharge picks one
                            ' of the two recharge messages, and IsInVehicle(vehicle) limits them
                            ' to a player still sitting in that car.
                            If Recharge(Game.Player.Character.LastVehicle) And FastCharge(Game.Player.Character.LastVehicle) And Game.Player.Character.IsInVehicle(Game.Player.Character.LastVehicle) Then
                                DisplayHelpTextThisFrame("You can leave your car here until the battery becomes recharged. Press ~INPUT_CONTEXT~ again to stop recharging.")
                            End If
                            If Recharge(Game.Player.Character.LastVehicle) And FastCharge(Game.Player.Character.LastVehicle) = False And Game.Player.Character.IsInVehicle(Game.Player.Character.LastVehicle) Then
                                DisplayHelpTextThisFrame("Go sleep to accelerate recharging. Press ~INPUT_CONTEXT~ again to stop recharging.")
                            End If
                        Else
                            If DriverHintCar Then
                                DisplayHelpTextThisFrame("Horn to refuel.")
                            End If
                            If DriverHintBike Then
                                DisplayHelpTextThisFrame("Horn to refuel.")
                            End If
                            If DriverHintPlane Then
                                DisplayHelpTextThisFrame("Horn to refuel.")
                            End If
                            If DriverHintHeli Then
                                DisplayHelpTextThisFrame("Horn to refuel.")
                            End If
                            If DriverHintBoat Then
                                DisplayHelpTextThisFrame("Horn to refuel.")
                            End If
                            If DriverHintEcar Then
                                DisplayHelpTextThisFrame("Horn to fast charge.")
                            End If
                            If DriverHintEcarHybrid Then
                                DisplayHelpTextThisFrame("Horn to recharge.")
                            End If
                            If DriverHintMethanol Then
                                DisplayHelpTextThisFrame("Horn to refuel methanol tank.")
                            End If
                            If Refueling Then
                                DisplayHelpTextThisFrame("Horn again to stop refueling.")
                            End If
                            ' These are the horn versions of the two recharge messages. FastCharge
                            ' decides which of them is shown, as it does in the other prompt sets.
                            If Recharge(Game.Player.Character.LastVehicle) And FastCharge(Game.Player.Character.LastVehicle) And Game.Player.Character.IsInVehicle(Game.Player.Character.LastVehicle) Then
                                DisplayHelpTextThisFrame("You can leave your car here until the battery becomes recharged. Horn again to stop recharging.")
                            End If
                            If Recharge(Game.Player.Character.LastVehicle) And FastCharge(Game.Player.Character.LastVehicle) = False And Game.Player.Character.IsInVehicle(Game.Player.Character.LastVehicle) Then
                                DisplayHelpTextThisFrame("Go sleep to accelerate recharging. Horn again to stop recharging.")
                            End If
                        End If
                    Else
                        If DriverHintCar Then
                            ' The text is built from the key's ToString name, so the prompt shows
                            ' whatever that conversion returns.
                            DisplayHelpTextThisFrame("Press " + CustomRefuelKey.ToString + " to refuel.")
                        End If
                        If DriverHintBike Then
                            DisplayHelpTextThisFrame("Press " + CustomRefuelKey.ToString + " to refuel.")
                        End If
                        If DriverHintPlane Then
                            DisplayHelpTextThisFrame("Press " + CustomRefuelKey.ToString + " to refuel.")
                        End If
                        If DriverHintHeli Then
                            DisplayHelpTextThisFrame("Press " + CustomRefuelKey.ToString + " to refuel.")
                        End If
                        If DriverHintBoat Then
                            DisplayHelpTextThisFrame("Press " + CustomRefuelKey.ToString + " to refuel.")
                        End If
                        If DriverHintEcar Then
                            DisplayHelpTextThisFrame("Press " + CustomRefuelKey.ToString + " to fast charge.")
                        End If
                        If DriverHintEcarHybrid Then
                            DisplayHelpTextThisFrame("Press " + CustomRefuelKey.ToString + " to recharge.")
                        End If
                        If DriverHintMethanol Then
                            DisplayHelpTextThisFrame("Press " + CustomRefuelKey.ToString + " to refuel methanol tank.")
                        End If
                        If Refueling Then
                            DisplayHelpTextThisFrame("Press " + CustomRefuelKey.ToString + " again to stop refueling.")
                        End If
                        ' These are the custom-key versions of the two recharge messages.
                        If Recharge(Game.Player.Character.LastVehicle) And FastCharge(Game.Player.Character.LastVehicle) And Game.Player.Character.IsInVehicle(Game.Player.Character.LastVehicle) Then
                            DisplayHelpTextThisFrame("You can leave your car here until the battery becomes recharged. Press " + CustomRefuelKey.ToString + " again to stop recharging.")
                        End If
                        If Recharge(Game.Player.Character.LastVehicle) And FastCharge(Game.Player.Character.LastVehicle) = False And Game.Player.Character.IsInVehicle(Game.Player.Character.LastVehicle) Then
                            DisplayHelpTextThisFrame("Go sleep to accelerate recharging. Press " + CustomRefuelKey.ToString + " again to stop recharging.")
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when the player is on foot or BlipsOn is off. Blips are removed only if they
    ''' were loaded, but the refuel and hint state is reset either way.
    ''' </summary>
    Public Sub RemoveBlips()
        ' VB's Or evaluates both sides. The block runs when the player is on foot or when BlipsOn
        ' is False.
        If Game.Player.Character.IsInVehicle = False Or BlipsOn = False Then
            If BlipLoaded = True Then
                ' Spawned blips are removed only if they still exist. The list is then replaced by
                ' a new one that holds only GasStationBlip0.
                For Each b As Blip In Me.SpawnedBlips
                    If Blip.Exists(b) Then
                        b.Remove()
                    End If
                Next
                SpawnedBlips.Clear()
                SpawnedBlips = New List(Of Blip) From {
                    GasStationBlip0
                }
                For Each b As Blip In Me.Blips
                    If Blip.Exists(b) Then
                        b.Remove()
                    End If
                Next
                For Each b As Blip In Me.BlipsCustom
                    If Blip.Exists(b) Then
                        b.Remove()
                    End If
                Next
                ' Both lists are emptied after their blips are removed, so the next load starts
                ' from empty lists.
                Blips.Clear()
                BlipsCustom.Clear()
                If Blip.Exists(GasStationBlip1) Then
                    GasStationBlip1.Remove()
                End If
                ' Each station group is tested by its first blip only. The other blips in the
                ' group are removed without a check, so the code relies on a group's blips being
                ' created together.
                If Blip.Exists(GasStationBlip2) Then
                    GasStationBlip2.Remove()
                    GasStationBlip3.Remove()
                    GasStationBlip4.Remove()
                    GasStationBlip5.Remove()
                End If
                If Blip.Exists(GasStationBlip6) Then
                    GasStationBlip6.Remove()
                    GasStationBlip7.Remove()
                    GasStationBlip8.Remove()
                End If
                If Blip.Exists(GasStationBlip9) Then
                    GasStationBlip9.Remove()
                    GasStationBlip10.Remove()
                End If
                If Blip.Exists(GasStationBlip11) Then
                    GasStationBlip11.Remove()
                    GasStationBlip12.Remove()
                    GasStationBlip13.Remove()
                    GasStationBlip14.Remove()
                    GasStationBlip15.Remove()
                    GasStationBlip16.Remove()
                    GasStationBlip17.Remove()
                    GasStationBlip18.Remove()
                    GasStationBlip19.Remove()
                    GasStationBlip20.Remove()
                    GasStationBlip21.Remove()
                    GasStationBlip22.Remove()
                    GasStationBlip23.Remove()
                    GasStationBlip24.Remove()
                    GasStationBlip25.Remove()
                    GasStationBlip26.Remove()
                    GasStationBlip27.Remove()
                End If
                ' Each custom blip is checked on its own because any of them can be absent.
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
                ' Clearing BlipLoaded makes later calls skip the removal until the blips are
                ' loaded again.
                BlipLoaded = False
            End If
            ' These resets run on every call that meets the outer condition, even when no blips
            ' were loaded. A refuel in progress stops and the gauge leaves its low-fuel color
            ' until LowFuelFlag is set again.
            Refueling = False
            LowFuelFlag = False
            DriverHintCar = False
            DriverHintBike = False
            DriverHintBoat = False
            DriverHintPlane = False
            DriverHintHeli = False
            DriverHintEcar = False
            DriverHintMethanol = False
        End If
    End Sub

    ''' <summary>
    ''' Charges the player for finished refuels. The global bill is charged first, then the bill of
    ''' each saved vehicle that is not recharging.
    ''' </summary>
    Public Sub Paying()
        ' While Refueling is True a refuel is running and the bill keeps growing, so nothing is
        ' charged yet.
        If Refueling = False Then
            ' sumf is folded into sum only when sum is positive. A fractional remainder with sum
            ' at 0 stays pending. With sum 120 and sumf 2.5, CInt rounds half to even and 122 is
            ' deducted.
            If sum > 0 Then
                If sumf > 0 Then
                    sum = sum + CInt(sumf)
                    sumf = 0
                End If
                GTA.Game.Player.Money = GTA.Game.Player.Money - sum
                sum = 0
            End If
        End If
        ' A saved vehicle's bill keeps growing while Recharge is True and is charged in full once
        ' recharging stops.
        If SavedVehicles IsNot Nothing Then
            For Each v As Vehicle In Me.SavedVehicles
                If Recharge(v) = False Then
                    If Summary(v) > 0 Then
                        If SummaryECar(v) > 0 Then
                            ' SummaryECar is rounded with CInt and added to the vehicle's bill
                            ' before the deduction, then both bills are zeroed so they are not
                            ' charged twice.
                            Summary(v) = Summary(v) + CInt(SummaryECar(v))
                            SummaryECar(v) = 0
                        End If
                        GTA.Game.Player.Money = GTA.Game.Player.Money - Summary(v)
                        Summary(v) = 0
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Switches off the engine only for vehicles in SavedVehicles. Using &lt;= 0 also covers
    ''' readings that overshoot below zero.
    ''' </summary>
    Public Sub RanOutOfFuel()
        If Me.SavedVehicles IsNot Nothing Then
            ' Types 7 and 8 stop only when both the primary and the secondary are empty. A car
            ' with an empty primary keeps running on its secondary.
            If VehicleType(Game.Player.Character.LastVehicle) = 7 Then
                If Me(Game.Player.Character.LastVehicle) <= 0 And SecondaryFuel(Game.Player.Character.LastVehicle) <= 0 And Me.SavedVehicles.Contains(Game.Player.Character.LastVehicle) Then
                    Game.Player.Character.LastVehicle.EngineRunning = False
                End If
            Else
                If VehicleType(Game.Player.Character.LastVehicle) = 8 Then
                    If Me(Game.Player.Character.LastVehicle) <= 0 And SecondaryFuel(Game.Player.Character.LastVehicle) <= 0 And Me.SavedVehicles.Contains(Game.Player.Character.LastVehicle) Then
                        Game.Player.Character.LastVehicle.EngineRunning = False
                    End If
                Else
                    ' Single-source types stop as soon as the primary reaches zero or below.
                    ' Because the engine is switched off on every call while this holds, it stays
                    ' off until the tank is refilled.
                    If Me(Game.Player.Character.LastVehicle) <= 0 And Me.SavedVehicles.Contains(Game.Player.Character.LastVehicle) Then
                        Game.Player.Character.LastVehicle.EngineRunning = False
                    End If
                End If
            End If
        End If
    End Sub

End Class
