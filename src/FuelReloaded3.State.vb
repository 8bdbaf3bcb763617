' Holds the script's shared state as auto-properties and maps a given vehicle onto that state.
' VehicleType sorts a vehicle into a numeric kind from its class and model, and IsVehicleEnabled
' turns that kind into a yes or no answer using the EnableFuel, EnablePlanes, EnableHelis,
' EnableBoats, EnableEcars, EnableHybridCars and EnableMethanolCars settings. The Fuel default
' indexer, SecondaryFuel and Summary each work out which of TrackedVehicle1 to TrackedVehicle20
' the vehicle is, then read or write the FuelValue, SavedFuelValue or FuelSum slot with the same
' number. All three need SavedVehicles to be set and to contain the vehicle; otherwise reads give
' 0 and writes are dropped.
Imports GTA
Imports GTA.Math
Imports GTA.Native
Imports GTA.UI
Imports System.Windows.Forms
Imports System.Drawing
Partial Public Class FuelReloaded3
    Inherits Script

    ''' <summary>
    ''' Auto-property initializers run when the script object is constructed, so these defaults hold
    ''' until other code in the class assigns new values. Both coil display switches start in
    ''' opposite states: shown in a car, hidden on foot.
    ''' </summary>
    Property ShowInCarCoilDisplay As Boolean = True
    Property ShowOnFootCoilDisplay As Boolean = False
    ''' <summary>
    ''' These load and progress flags all start False; settingsloaded, SavesLoaded and MovedFirst
    ''' are plain Booleans with no guard, so any code that sets them decides when they flip.
    ''' </summary>
    Property settingsloaded As Boolean = False
    Property LowFuelHint As Boolean = True
    Property CoilDisplayX As Integer = 0
    Property CoilDisplayY As Integer = 0
    Property AutopilotOn As Boolean = False
    ''' <summary>
    ''' Keys is the System.Windows.Forms key enumeration, so these bindings compare against WinForms
    ''' key codes, with L and R as the starting keys.
    ''' </summary>
    Property AutopilotKey As Keys = Keys.L
    Property ToggleCoilDisplayKey As Keys = Keys.R
    Property RemoteOn As Boolean = False
    ''' <summary>
    ''' Starting position and text scale used for the distance readout; the position is two whole
    ''' numbers and the scale is a Single of 0.34.
    ''' </summary>
    Property DistanceLeftX As Integer = 178
    Property DistanceLeftY As Integer = 683
    Property DistanceLeftTextSize As Single = 0.34
    Property MetricUnits As Boolean = True
    ''' <summary>
    ''' Whole-number tuning values for hybrids and electric cars, kept as Integer, so any fractional
    ''' value assigned later is converted to a whole number.
    ''' </summary>
    Property HybridFuelToBatteryRatio As Integer = 20
    Property HybridMildToFullAccelerationRatio As Integer = 60
    Property HybridPowerAssestModeBatteryLevel As Integer = 10
    Property EcarGainToSpendRatio As Integer = 25
    Property EcarElectricToMechanicBrakingRatio As Integer = 70
    Property SavesLoaded As Boolean = False
    Property MovedFirst As Boolean = False
    ''' <summary>
    ''' Five string slots each for models and plates, all starting empty; this is a smaller set than
    ''' the twenty tracked-vehicle slots used by the indexers below.
    ''' </summary>
    Property model1 As String = ""
    Property model2 As String = ""
    Property model3 As String = ""
    Property model4 As String = ""
    Property model5 As String = ""
    Property plate1 As String = ""
    Property plate2 As String = ""
    Property plate3 As String = ""
    Property plate4 As String = ""
    Property plate5 As String = ""
    ''' <summary>
    ''' More per-slot strings that start empty: two primary and two secondary fuel strings, then
    ''' five primary and five secondary entries that match the five model and plate slots in number.
    ''' </summary>
    Property fuel1 As String = ""
    Property fuel2 As String = ""
    Property fuel1c As String = ""
    Property fuel2c As String = ""
    Property fuelprimary1 As String = ""
    Property fuelprimary2 As String = ""
    Property fuelprimary3 As String = ""
    Property fuelprimary4 As String = ""
    Property fuelprimary5 As String = ""
    Property fuelsecondary1 As String = ""
    Property fuelsecondary2 As String = ""
    Property fuelsecondary3 As String = ""
    Property fuelsecondary4 As String = ""
    Property fuelsecondary5 As String = ""
    ''' <summary>
    ''' Twenty-seven fixed gas station points, numbered from the unsuffixed GasStationPosition up to
    ''' GasStationPosition27. Every point in this block and in the heli, plane, boat, e-car and
    ''' methanol blocks below uses a Z of 30, so only X and Y differ between them.
    ''' </summary>
    Property GasStationPosition As Vector3 = New Vector3(-724, -935, 30)
    Property GasStationPosition2 As Vector3 = New Vector3(-71, -1762, 30)
    Property GasStationPosition3 As Vector3 = New Vector3(265, -1261, 30)
    Property GasStationPosition4 As Vector3 = New Vector3(819, -1027, 30)
    Property GasStationPosition5 As Vector3 = New Vector3(-2097, -320, 30)
    Property GasStationPosition6 As Vector3 = New Vector3(1212, 2657, 30)
    Property GasStationPosition7 As Vector3 = New Vector3(2683, 3264, 30)
    Property GasStationPosition8 As Vector3 = New Vector3(-2555, 2334, 30)
    Property GasStationPosition9 As Vector3 = New Vector3(180, 6603, 30)
    Property GasStationPosition10 As Vector3 = New Vector3(2581, 362, 30)
    Property GasStationPosition11 As Vector3 = New Vector3(1702, 6418, 30)
    Property GasStationPosition12 As Vector3 = New Vector3(-1799, 803, 30)
    Property GasStationPosition13 As Vector3 = New Vector3(-90, 6415, 30)
    Property GasStationPosition14 As Vector3 = New Vector3(264, 2609, 30)
    Property GasStationPosition15 As Vector3 = New Vector3(50, 2776, 30)
    Property GasStationPosition16 As Vector3 = New Vector3(2537, 2593, 30)
    Property GasStationPosition17 As Vector3 = New Vector3(1182, -330, 30)
    Property GasStationPosition18 As Vector3 = New Vector3(-526, -1212, 30)
    Property GasStationPosition19 As Vector3 = New Vector3(1209, -1402, 30)
    Property GasStationPosition20 As Vector3 = New Vector3(2005, 3775, 30)
    Property GasStationPosition21 As Vector3 = New Vector3(621, 269, 30)
    Property GasStationPosition22 As Vector3 = New Vector3(-1434, -274, 30)
    Property GasStationPosition23 As Vector3 = New Vector3(1687, 4929, 30)
    Property GasStationPosition24 As Vector3 = New Vector3(1038, 2671, 30)
    Property GasStationPosition25 As Vector3 = New Vector3(1784, 3329, 30)
    Property GasStationPosition26 As Vector3 = New Vector3(176, -1562, 30)
    Property GasStationPosition27 As Vector3 = New Vector3(-320, -1472, 30)
    ''' <summary>
    ''' Eight helicopter points, held as separate named properties rather than a collection, so code
    ''' that walks them must name each one.
    ''' </summary>
    Property HeliPosition As Vector3 = New Vector3(-725, -1444, 30)
    Property HeliPosition2 As Vector3 = New Vector3(-1145, -2864, 30)
    Property HeliPosition3 As Vector3 = New Vector3(-1179, -2846, 30)
    Property HeliPosition4 As Vector3 = New Vector3(-286, -618, 30)
    Property HeliPosition5 As Vector3 = New Vector3(-1112, -2883, 30)
    Property HeliPosition6 As Vector3 = New Vector3(1770, 3242, 30)
    Property HeliPosition7 As Vector3 = New Vector3(2144, 4818, 30)
    Property HeliPosition8 As Vector3 = New Vector3(-473, 5989, 30)
    ''' <summary>
    ''' Ten plane points; several share the same X and Y area, for example PlanePosition3 to
    ''' PlanePosition10 all lie with X between -1657 and -957.
    ''' </summary>
    Property PlanePosition As Vector3 = New Vector3(1730, 3314, 30)
    Property PlanePosition2 As Vector3 = New Vector3(2135, 4782, 30)
    Property PlanePosition3 As Vector3 = New Vector3(-957, -2992, 30)
    Property PlanePosition4 As Vector3 = New Vector3(-1275, -3387, 30)
    Property PlanePosition5 As Vector3 = New Vector3(-1657, -3152, 30)
    Property PlanePosition6 As Vector3 = New Vector3(-1251, -2707, 30)
    Property PlanePosition7 As Vector3 = New Vector3(-1402, -2662, 30)
    Property PlanePosition8 As Vector3 = New Vector3(-1282, -2611, 30)
    Property PlanePosition9 As Vector3 = New Vector3(-1214, -2659, 30)
    Property PlanePosition10 As Vector3 = New Vector3(-1228, -2478, 30)
    ''' <summary>
    ''' Five boat points, each its own property with Z fixed at 30 like the rest.
    ''' </summary>
    Property BoatPosition As Vector3 = New Vector3(-1606, 5259, 30)
    Property BoatPosition2 As Vector3 = New Vector3(1318, 4229, 30)
    Property BoatPosition3 As Vector3 = New Vector3(3855, 4460, 30)
    Property BoatPosition4 As Vector3 = New Vector3(-848, -1358, 30)
    Property BoatPosition5 As Vector3 = New Vector3(8, -2803, 30)
    ''' <summary>
    ''' Eight e-car charging points. EcarPosition at (1170, -317) is about 19 units from
    ''' GasStationPosition17 at (1182, -330), since the differences are 12 and 13 and sqrt(144 +
    ''' 169) is about 17.7 on the flat plane.
    ''' </summary>
    Property EcarPosition As Vector3 = New Vector3(1170, -317, 30)
    Property EcarPosition2 As Vector3 = New Vector3(296, -1248, 30)
    Property EcarPosition3 As Vector3 = New Vector3(-2066, -310, 30)
    Property EcarPosition4 As Vector3 = New Vector3(2545, 2582, 30)
    Property EcarPosition5 As Vector3 = New Vector3(-1135, 2691, 30)
    Property EcarPosition6 As Vector3 = New Vector3(157, 6632, 30)
    Property EcarPosition7 As Vector3 = New Vector3(21, 545, 30)
    Property EcarPosition8 As Vector3 = New Vector3(-808, 162, 30)
    ''' <summary>
    ''' The only methanol point; it sits about 12 units from GasStationPosition4, because X differs
    ''' by 12 and Y by 1.
    ''' </summary>
    Property MethanolPosition As Vector3 = New Vector3(831, -1028, 30)
    ''' <summary>
    ''' Separate low-fuel flags for the primary and the secondary store, both cleared at start.
    ''' </summary>
    Property LowFuelFlag As Boolean = False
    Property LowFuelFlagSecondary As Boolean = False
    ''' <summary>
    ''' Blip state flags, both starting False, so blips are neither loaded nor shown until code
    ''' elsewhere in the class sets them.
    ''' </summary>
    Property BlipLoaded As Boolean = False
    Property BlipsOn As Boolean = False
    ''' <summary>
    ''' One hint flag for each kind that VehicleType can return apart from 0: car, bike, plane,
    ''' heli, boat, e-car, hybrid and methanol, eight in all, each starting False.
    ''' </summary>
    Property DriverHintCar As Boolean = False
    Property DriverHintBike As Boolean = False
    Property DriverHintBoat As Boolean = False
    Property DriverHintPlane As Boolean = False
    Property DriverHintHeli As Boolean = False
    Property DriverHintEcar As Boolean = False
    Property DriverHintEcarHybrid As Boolean = False
    Property DriverHintMethanol As Boolean = False
    ''' <summary>
    ''' Plain counter that starts at 0; nothing in this part of the class bounds it.
    ''' </summary>
    Property LoopIndex As Integer = 0
    ''' <summary>
    ''' The in-game hour read when the script object is constructed and when a slow charge starts.
    ''' Refuel charges by the hours passed since it and then moves it on.
    ''' </summary>
    Property dhour As Single = World.CurrentDayTime.Hours
    ''' <summary>
    ''' Shadows hides the inherited KeyDown member of Script behind this Boolean, so inside this
    ''' class and its callers KeyDown names this property rather than the base member. It starts
    ''' True.
    ''' </summary>
    Shadows Property KeyDown As Boolean = True
    ''' <summary>
    ''' Color.FromArgb takes alpha first. color1 is black at alpha 100 of 255, so it is partly
    ''' see-through; the rest use alpha 200 or 255. There is no color5.
    ''' </summary>
    Property color1 As Color = Color.FromArgb(100, 0, 0, 0)
    Property color2 As Color = Color.FromArgb(200, 255, 170, 0)
    Property color3 As Color = Color.FromArgb(200, 255, 0, 0)
    Property color4 As Color = Color.FromArgb(200, 0, 183, 255)
    Property color6 As Color = Color.FromArgb(255, 120, 255, 171)
    Property color7 As Color = Color.FromArgb(255, 165, 0, 255)
    ''' <summary>
    ''' Refueling is the overall flag. The twenty numbered RefuelFlag properties below it follow the
    ''' same 1 to 20 numbering as the tracked-vehicle slots.
    ''' </summary>
    Property Refueling As Boolean = False
    Property RefuelFlag1 As Boolean = False
    Property RefuelFlag2 As Boolean = False
    Property RefuelFlag3 As Boolean = False
    Property RefuelFlag4 As Boolean = False
    Property RefuelFlag5 As Boolean = False
    Property RefuelFlag6 As Boolean = False
    Property RefuelFlag7 As Boolean = False
    Property RefuelFlag8 As Boolean = False
    Property RefuelFlag9 As Boolean = False
    Property RefuelFlag10 As Boolean = False
    Property RefuelFlag11 As Boolean = False
    Property RefuelFlag12 As Boolean = False
    Property RefuelFlag13 As Boolean = False
    Property RefuelFlag14 As Boolean = False
    Property RefuelFlag15 As Boolean = False
    Property RefuelFlag16 As Boolean = False
    Property RefuelFlag17 As Boolean = False
    Property RefuelFlag18 As Boolean = False
    Property RefuelFlag19 As Boolean = False
    Property RefuelFlag20 As Boolean = False
    ''' <summary>
    ''' Methanol counterparts of the RefuelFlag set, twenty of them, all starting False.
    ''' </summary>
    Property MethanolRefuelFlag1 As Boolean = False
    Property MethanolRefuelFlag2 As Boolean = False
    Property MethanolRefuelFlag3 As Boolean = False
    Property MethanolRefuelFlag4 As Boolean = False
    Property MethanolRefuelFlag5 As Boolean = False
    Property MethanolRefuelFlag6 As Boolean = False
    Property MethanolRefuelFlag7 As Boolean = False
    Property MethanolRefuelFlag8 As Boolean = False
    Property MethanolRefuelFlag9 As Boolean = False
    Property MethanolRefuelFlag10 As Boolean = False
    Property MethanolRefuelFlag11 As Boolean = False
    Property MethanolRefuelFlag12 As Boolean = False
    Property MethanolRefuelFlag13 As Boolean = False
    Property MethanolRefuelFlag14 As Boolean = False
    Property MethanolRefuelFlag15 As Boolean = False
    Property MethanolRefuelFlag16 As Boolean = False
    Property MethanolRefuelFlag17 As Boolean = False
    Property MethanolRefuelFlag18 As Boolean = False
    Property MethanolRefuelFlag19 As Boolean = False
    Property MethanolRefuelFlag20 As Boolean = False
    ''' <summary>
    ''' Twenty more per-slot flags, numbered like the tracked vehicles, all starting False.
    ''' </summary>
    Property FuelFlag1 As Boolean = False
    Property FuelFlag2 As Boolean = False
    Property FuelFlag3 As Boolean = False
    Property FuelFlag4 As Boolean = False
    Property FuelFlag5 As Boolean = False
    Property FuelFlag6 As Boolean = False
    Property FuelFlag7 As Boolean = False
    Property FuelFlag8 As Boolean = False
    Property FuelFlag9 As Boolean = False
    Property FuelFlag10 As Boolean = False
    Property FuelFlag11 As Boolean = False
    Property FuelFlag12 As Boolean = False
    Property FuelFlag13 As Boolean = False
    Property FuelFlag14 As Boolean = False
    Property FuelFlag15 As Boolean = False
    Property FuelFlag16 As Boolean = False
    Property FuelFlag17 As Boolean = False
    Property FuelFlag18 As Boolean = False
    Property FuelFlag19 As Boolean = False
    Property FuelFlag20 As Boolean = False
    ''' <summary>
    ''' Backing store for the Fuel default indexer: FuelValueN is the slot read and written when the
    ''' vehicle equals TrackedVehicleN. Every slot starts at 100, so a freshly tracked vehicle reads
    ''' 100 until something writes it.
    ''' </summary>
    Property FuelValue1 As Single = 100
    Property FuelValue2 As Single = 100
    Property FuelValue3 As Single = 100
    Property FuelValue4 As Single = 100
    Property FuelValue5 As Single = 100
    Property FuelValue6 As Single = 100
    Property FuelValue7 As Single = 100
    Property FuelValue8 As Single = 100
    Property FuelValue9 As Single = 100
    Property FuelValue10 As Single = 100
    Property FuelValue11 As Single = 100
    Property FuelValue12 As Single = 100
    Property FuelValue13 As Single = 100
    Property FuelValue14 As Single = 100
    Property FuelValue15 As Single = 100
    Property FuelValue16 As Single = 100
    Property FuelValue17 As Single = 100
    Property FuelValue18 As Single = 100
    Property FuelValue19 As Single = 100
    Property FuelValue20 As Single = 100
    ''' <summary>
    ''' These also start at 100 and are kept apart from FuelValue1 to FuelValue20, reached through
    ''' SecondaryFuel.
    ''' </summary>
    Property SavedFuelValue1 As Single = 100
    Property SavedFuelValue2 As Single = 100
    Property SavedFuelValue3 As Single = 100
    Property SavedFuelValue4 As Single = 100
    Property SavedFuelValue5 As Single = 100
    Property SavedFuelValue6 As Single = 100
    Property SavedFuelValue7 As Single = 100
    Property SavedFuelValue8 As Single = 100
    Property SavedFuelValue9 As Single = 100
    Property SavedFuelValue10 As Single = 100
    Property SavedFuelValue11 As Single = 100
    Property SavedFuelValue12 As Single = 100
    Property SavedFuelValue13 As Single = 100
    Property SavedFuelValue14 As Single = 100
    Property SavedFuelValue15 As Single = 100
    Property SavedFuelValue16 As Single = 100
    Property SavedFuelValue17 As Single = 100
    Property SavedFuelValue18 As Single = 100
    Property SavedFuelValue19 As Single = 100
    Property SavedFuelValue20 As Single = 100
    ''' <summary>
    ''' Twenty per-slot maxima that start at 0, unlike the fuel values, which start at 100.
    ''' </summary>
    Property FuelLevelMax1 As Single = 0
    Property FuelLevelMax2 As Single = 0
    Property FuelLevelMax3 As Single = 0
    Property FuelLevelMax4 As Single = 0
    Property FuelLevelMax5 As Single = 0
    Property FuelLevelMax6 As Single = 0
    Property FuelLevelMax7 As Single = 0
    Property FuelLevelMax8 As Single = 0
    Property FuelLevelMax9 As Single = 0
    Property FuelLevelMax10 As Single = 0
    Property FuelLevelMax11 As Single = 0
    Property FuelLevelMax12 As Single = 0
    Property FuelLevelMax13 As Single = 0
    Property FuelLevelMax14 As Single = 0
    Property FuelLevelMax15 As Single = 0
    Property FuelLevelMax16 As Single = 0
    Property FuelLevelMax17 As Single = 0
    Property FuelLevelMax18 As Single = 0
    Property FuelLevelMax19 As Single = 0
    Property FuelLevelMax20 As Single = 0
    ''' <summary>
    ''' Two charge accumulators, one for the primary store and one for the secondary, both starting
    ''' at 0.
    ''' </summary>
    Property Charge As Single = 0
    Property ChargeSecondary As Single = 0
    ''' <summary>
    ''' Returns a kind code: 1 for a regular road vehicle, 2 for a motorcycle, 3 for a plane, 4 for
    ''' a helicopter, 5 for a boat, 6 for electric, 7 for hybrid, 8 for methanol and 0 for anything
    ''' else. The class is checked first, then the model is matched by name or by hash against fixed
    ''' lists and the AddonModel settings. The first branch that matches wins.
    ''' </summary>
    Function VehicleType(vehicle As Vehicle) As Short
        ' Sixteen road classes share one path. Inside it the electric list is tested before the
        ' hybrid list and the hybrid list before the methanol list, so a model that appears in two
        ' lists gets the earlier code.
        If vehicle.ClassType = VehicleClass.Sedans OrElse vehicle.ClassType = VehicleClass.Commercial OrElse vehicle.ClassType = VehicleClass.Compacts OrElse vehicle.ClassType = VehicleClass.Coupes OrElse vehicle.ClassType = VehicleClass.Emergency OrElse vehicle.ClassType = VehicleClass.Industrial OrElse vehicle.ClassType = VehicleClass.Military OrElse vehicle.ClassType = VehicleClass.Muscle OrElse vehicle.ClassType = VehicleClass.OffRoad OrElse vehicle.ClassType = VehicleClass.Service OrElse vehicle.ClassType = VehicleClass.Sports OrElse vehicle.ClassType = VehicleClass.SportsClassics OrElse vehicle.ClassType = VehicleClass.Super OrElse vehicle.ClassType = VehicleClass.SUVs OrElse vehicle.ClassType = VehicleClass.Utility OrElse vehicle.ClassType = VehicleClass.Vans Then
            'vehicle = anything electric
            If vehicle.Model.Hash = 1560980623 OrElse vehicle.Model = "estride" OrElse vehicle.Model = "xtreme" OrElse vehicle.Model = "suzume" OrElse vehicle.Model = "powersurge" OrElse vehicle.Model = "raidenz" OrElse vehicle.Model = "pipistrello" OrElse vehicle.Model = "vivanite" OrElse vehicle.Model = "buffalo5" OrElse vehicle.Model = "coureur" OrElse vehicle.Model = "iwagen" OrElse vehicle.Model = "omnisegt" OrElse vehicle.Model = "virtue" OrElse vehicle.Model = "taranis" OrElse vehicle.Model = "spsavanna" OrElse vehicle.Model = AddonModelEcar1 OrElse vehicle.Model = AddonModelEcar2 OrElse vehicle.Model = AddonModelEcar3 OrElse vehicle.Model = AddonModelEcar4 OrElse vehicle.Model = AddonModelEcar5 OrElse vehicle.Model = AddonModelEcar6 OrElse vehicle.Model = AddonModelEcar7 OrElse vehicle.Model = AddonModelEcar8 OrElse vehicle.Model = AddonModelEcar9 OrElse vehicle.Model = AddonModelEcar10 OrElse vehicle.Model.Hash = 1147287684 OrElse vehicle.Model.Hash = -537896628 OrElse vehicle.Model.Hash = -769147461 OrElse vehicle.Model.Hash = -1848994066 OrElse vehicle.Model.Hash = -1529242755 OrElse vehicle.Model.Hash = 1031562256 OrElse vehicle.Model.Hash = 1560980623 OrElse vehicle.Model.Hash = -1622444098 OrElse vehicle.Model.Hash = 989294410 Then
                ' Example: a Sedans vehicle whose model is "iwagen" matches here and returns 6, so
                ' IsVehicleEnabled then answers with EnableEcars alone.
                Return 6
                'vehicle = anything hybrid
            ElseIf vehicle.Model.Hash = 544021352 OrElse vehicle.Model = "niobe" OrElse vehicle.Model = "envisage" OrElse vehicle.Model.Hash = -1130810103 OrElse vehicle.Model.Hash = 1682114128 OrElse vehicle.Model.Hash = -1894894188 OrElse vehicle.Model = AddonModelHybrid1 OrElse vehicle.Model = AddonModelHybrid2 OrElse vehicle.Model = AddonModelHybrid3 OrElse vehicle.Model.Hash = 1392481335 Then
                ' Example: a Coupes vehicle whose model is "niobe" is not in the electric list,
                ' matches the hybrid list and returns 7.
                Return 7
                'vehicle = anything methanol
            ElseIf vehicle.Model.Hash = -1132721664 OrElse vehicle.Model = AddonModelMethanol1 OrElse vehicle.Model = AddonModelMethanol2 OrElse vehicle.Model = AddonModelMethanol3 Then
                ' Methanol matching here covers one fixed hash and three add-on model settings;
                ' any road vehicle that matches none of the three lists falls through to 1.
                Return 8
            Else
                'vehicle = anything regular
                Return 1
            End If
        ElseIf vehicle.ClassType = VehicleClass.Motorcycles Then
            ' Motorcycles are checked only against the electric list, which is the same list used
            ' for road vehicles. The hybrid and methanol lists are not tested here, so a
            ' motorcycle whose model equals AddonModelHybrid1 still returns 2.
            If vehicle.Model.Hash = 1560980623 OrElse vehicle.Model = "estride" OrElse vehicle.Model = "xtreme" OrElse vehicle.Model = "suzume" OrElse vehicle.Model = "powersurge" OrElse vehicle.Model = "raidenz" OrElse vehicle.Model = "pipistrello" OrElse vehicle.Model = "vivanite" OrElse vehicle.Model = "buffalo5" OrElse vehicle.Model = "coureur" OrElse vehicle.Model = "iwagen" OrElse vehicle.Model = "omnisegt" OrElse vehicle.Model = "virtue" OrElse vehicle.Model = "taranis" OrElse vehicle.Model = "spsavanna" OrElse vehicle.Model = AddonModelEcar1 OrElse vehicle.Model = AddonModelEcar2 OrElse vehicle.Model = AddonModelEcar3 OrElse vehicle.Model = AddonModelEcar4 OrElse vehicle.Model = AddonModelEcar5 OrElse vehicle.Model = AddonModelEcar6 OrElse vehicle.Model = AddonModelEcar7 OrElse vehicle.Model = AddonModelEcar8 OrElse vehicle.Model = AddonModelEcar9 OrElse vehicle.Model = AddonModelEcar10 OrElse vehicle.Model.Hash = 1147287684 OrElse vehicle.Model.Hash = -537896628 OrElse vehicle.Model.Hash = -769147461 OrElse vehicle.Model.Hash = -1848994066 OrElse vehicle.Model.Hash = -1529242755 OrElse vehicle.Model.Hash = 1031562256 OrElse vehicle.Model.Hash = 1560980623 OrElse vehicle.Model.Hash = -1622444098 OrElse vehicle.Model.Hash = 989294410 Then
                Return 6
            Else
                ' Every motorcycle that is not in the electric list counts as a regular bike.
                Return 2
            End If
        ElseIf vehicle.ClassType = VehicleClass.Planes Then
            ' Planes, helicopters and boats are decided by class alone; no model list is checked
            ' for them, so an electric model of these classes still returns 3, 4 or 5.
            Return 3
        ElseIf vehicle.ClassType = VehicleClass.Helicopters Then
            Return 4
        ElseIf vehicle.ClassType = VehicleClass.Boats Then
            Return 5
        ElseIf vehicle.Model.Hash = -1132721664 OrElse vehicle.Model = AddonModelMethanol1 OrElse vehicle.Model = AddonModelMethanol2 OrElse vehicle.Model = AddonModelMethanol3 Then
            Return 8
        Else
            ' 0 means no fuel handling applies; IsVehicleEnabled maps it to False.
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Turns the kind from VehicleType into an on/off answer. Kinds 1 to 5 need EnableFuel as well
    ''' as their own switch where one exists. Kinds 6, 7 and 8 depend only on their own switch, so
    ''' electric, hybrid and methanol vehicles stay enabled even when EnableFuel is False.
    ''' </summary>
    Function IsVehicleEnabled(vehicle As Vehicle) As Boolean
        ' VehicleType is called again for each test. Or does not short-circuit, so both calls on
        ' this line always run, and each call goes through the full model lists again.
        If VehicleType(vehicle) = 1 Or VehicleType(vehicle) = 2 Then
            Return EnableFuel
        ElseIf VehicleType(vehicle) = 3 Then
            ' Example: with EnablePlanes True and EnableFuel False, a plane gives True And False,
            ' so the result is False.
            Return EnablePlanes And EnableFuel
        ElseIf VehicleType(vehicle) = 4 Then
            Return EnableHelis And EnableFuel
        ElseIf VehicleType(vehicle) = 5 Then
            Return EnableBoats And EnableFuel
        ElseIf VehicleType(vehicle) = 6 Then
            ' No EnableFuel term here or in the next two branches, unlike the branches above.
            Return EnableEcars
        ElseIf VehicleType(vehicle) = 7 Then
            Return EnableHybridCars
        ElseIf VehicleType(vehicle) = 8 Then
            Return EnableMethanolCars
        Else
            ' Kind 0, or any other value, is never enabled.
            Return False
        End If
    End Function
    ''' <summary>
    ''' The list starts with a single entry, the value GasStationBlip0 holds when this initializer
    ''' runs during construction; later blips are presumably added to it.
    ''' </summary>
    Property SpawnedBlips As New List(Of Blip) From {
        GasStationBlip0
}
    ''' <summary>
    ''' Default indexer, so instance(vehicle) reads and writes the primary fuel of a tracked
    ''' vehicle. It checks TrackedVehicle1 to TrackedVehicle20 in order and uses the FuelValue slot
    ''' with the same number.
    ''' </summary>
    Default Property Fuel(Vehicle As Vehicle) As Single
        'fuel tank values
        Get
            ' The null test comes first so that Contains is never called on a missing list; with
            ' no list the getter reads 0.
            If SavedVehicles IsNot Nothing
                ' Membership in SavedVehicles is required in addition to matching a tracked slot.
                ' A vehicle that is in a TrackedVehicle slot but not in SavedVehicles reads 0.
                If SavedVehicles.Contains(Vehicle) Then
                    ' Slots are compared from 1 upward and the first equal one is used. If the
                    ' same vehicle sat in two slots, only the lower-numbered slot would ever be
                    ' read or written.
                    If Vehicle = TrackedVehicle1 Then
                        Return FuelValue1
                    ElseIf Vehicle = TrackedVehicle2 Then
                        Return FuelValue2
                    ElseIf Vehicle = TrackedVehicle3 Then
                        Return FuelValue3
                    ElseIf Vehicle = TrackedVehicle4 Then
                        Return FuelValue4
                    ElseIf Vehicle = TrackedVehicle5 Then
                        Return FuelValue5
                    ElseIf Vehicle = TrackedVehicle6 Then
                        Return FuelValue6
                    ElseIf Vehicle = TrackedVehicle7 Then
                        Return FuelValue7
                    ElseIf Vehicle = TrackedVehicle8 Then
                        Return FuelValue8
                    ElseIf Vehicle = TrackedVehicle9 Then
                        Return FuelValue9
                    ElseIf Vehicle = TrackedVehicle10 Then
                        Return FuelValue10
                    ElseIf Vehicle = TrackedVehicle11 Then
                        Return FuelValue11
                    ElseIf Vehicle = TrackedVehicle12 Then
                        Return FuelValue12
                    ElseIf Vehicle = TrackedVehicle13 Then
                        Return FuelValue13
                    ElseIf Vehicle = TrackedVehicle14 Then
                        Return FuelValue14
                    ElseIf Vehicle = TrackedVehicle15 Then
                        Return FuelValue15
                    ElseIf Vehicle = TrackedVehicle16 Then
                        Return FuelValue16
                    ElseIf Vehicle = TrackedVehicle17 Then
                        Return FuelValue17
                    ElseIf Vehicle = TrackedVehicle18 Then
                        Return FuelValue18
                    ElseIf Vehicle = TrackedVehicle19 Then
                        Return FuelValue19
                    ElseIf Vehicle = TrackedVehicle20 Then
                        Return FuelValue20
                    Else
                        ' Contained in SavedVehicles but equal to none of the twenty slots. As in
                        ' the other fallbacks, 0 cannot be told apart from a genuinely empty tank.
                        Return 0.0F
                    End If
                Else
                    Return 0.0F
                End If
            Else
                Return 0.0F
            End If
        End Get
        'change values
        Set(value As Single)
            ' The setter follows the same three gates as the getter. When any gate fails, or no
            ' slot matches, the value is dropped without an error.
            If SavedVehicles IsNot Nothing
                If SavedVehicles.Contains(Vehicle) Then
                    If Vehicle = TrackedVehicle1 Then
                        FuelValue1 = value
                    ElseIf Vehicle = TrackedVehicle2 Then
                        FuelValue2 = value
                    ElseIf Vehicle = TrackedVehicle3 Then
                        FuelValue3 = value
                    ElseIf Vehicle = TrackedVehicle4 Then
                        FuelValue4 = value
                    ElseIf Vehicle = TrackedVehicle5 Then
                        FuelValue5 = value
                    ElseIf Vehicle = TrackedVehicle6 Then
                        FuelValue6 = value
                    ElseIf Vehicle = TrackedVehicle7 Then
                        FuelValue7 = value
                    ElseIf Vehicle = TrackedVehicle8 Then
                        FuelValue8 = value
                    ElseIf Vehicle = TrackedVehicle9 Then
                        FuelValue9 = value
                    ElseIf Vehicle = TrackedVehicle10 Then
                        FuelValue10 = value
                    ElseIf Vehicle = TrackedVehicle11 Then
                        FuelValue11 = value
                    ElseIf Vehicle = TrackedVehicle12 Then
                        FuelValue12 = value
                    ElseIf Vehicle = TrackedVehicle13 Then
                        FuelValue13 = value
                    ElseIf Vehicle = TrackedVehicle14 Then
                        FuelValue14 = value
                    ElseIf Vehicle = TrackedVehicle15 Then
                        FuelValue15 = value
                    ElseIf Vehicle = TrackedVehicle16 Then
                        FuelValue16 = value
                    ElseIf Vehicle = TrackedVehicle17 Then
                        FuelValue17 = value
                    ElseIf Vehicle = TrackedVehicle18 Then
                        FuelValue18 = value
                    ElseIf Vehicle = TrackedVehicle19 Then
                        FuelValue19 = value
                    ElseIf Vehicle = TrackedVehicle20 Then
                        FuelValue20 = value
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same lookup and gating as the Fuel indexer, but backed by SavedFuelValue1 to
    ''' SavedFuelValue20. Reads give 0 and writes are dropped for vehicles that are not saved or not
    ''' tracked.
    ''' </summary>
    Property SecondaryFuel(Vehicle As Vehicle) As Single
        Get
            If SavedVehicles IsNot Nothing
                If SavedVehicles.Contains(Vehicle) Then
                    ' Slot order matches Fuel, so a given vehicle reaches FuelValueN and
                    ' SavedFuelValueN with the same N.
                    If Vehicle = TrackedVehicle1 Then
                        Return SavedFuelValue1
                    ElseIf Vehicle = TrackedVehicle2 Then
                        Return SavedFuelValue2
                    ElseIf Vehicle = TrackedVehicle3 Then
                        Return SavedFuelValue3
                    ElseIf Vehicle = TrackedVehicle4 Then
                        Return SavedFuelValue4
                    ElseIf Vehicle = TrackedVehicle5 Then
                        Return SavedFuelValue5
                    ElseIf Vehicle = TrackedVehicle6 Then
                        Return SavedFuelValue6
                    ElseIf Vehicle = TrackedVehicle7 Then
                        Return SavedFuelValue7
                    ElseIf Vehicle = TrackedVehicle8 Then
                        Return SavedFuelValue8
                    ElseIf Vehicle = TrackedVehicle9 Then
                        Return SavedFuelValue9
                    ElseIf Vehicle = TrackedVehicle10 Then
                        Return SavedFuelValue10
                    ElseIf Vehicle = TrackedVehicle11 Then
                        Return SavedFuelValue11
                    ElseIf Vehicle = TrackedVehicle12 Then
                        Return SavedFuelValue12
                    ElseIf Vehicle = TrackedVehicle13 Then
                        Return SavedFuelValue13
                    ElseIf Vehicle = TrackedVehicle14 Then
                        Return SavedFuelValue14
                    ElseIf Vehicle = TrackedVehicle15 Then
                        Return SavedFuelValue15
                    ElseIf Vehicle = TrackedVehicle16 Then
                        Return SavedFuelValue16
                    ElseIf Vehicle = TrackedVehicle17 Then
                        Return SavedFuelValue17
                    ElseIf Vehicle = TrackedVehicle18 Then
                        Return SavedFuelValue18
                    ElseIf Vehicle = TrackedVehicle19 Then
                        Return SavedFuelValue19
                    ElseIf Vehicle = TrackedVehicle20 Then
                        Return SavedFuelValue20
                    Else
                        ' Untracked or unsaved vehicles read 0 here even though every
                        ' SavedFuelValue slot starts at 100.
                        Return 0.0F
                    End If
                Else
                    Return 0.0F
                End If
            Else
                Return 0.0F
            End If
        End Get
        Set(value As Single)
            ' Same silent drop as the Fuel setter when SavedVehicles is missing, does not hold the
            ' vehicle, or no slot matches.
            If SavedVehicles IsNot Nothing
                If SavedVehicles.Contains(Vehicle) Then
                    If Vehicle = TrackedVehicle1 Then
                        SavedFuelValue1 = value
                    ElseIf Vehicle = TrackedVehicle2 Then
                        SavedFuelValue2 = value
                    ElseIf Vehicle = TrackedVehicle3 Then
                        SavedFuelValue3 = value
                    ElseIf Vehicle = TrackedVehicle4 Then
                        SavedFuelValue4 = value
                    ElseIf Vehicle = TrackedVehicle5 Then
                        SavedFuelValue5 = value
                    ElseIf Vehicle = TrackedVehicle6 Then
                        SavedFuelValue6 = value
                    ElseIf Vehicle = TrackedVehicle7 Then
                        SavedFuelValue7 = value
                    ElseIf Vehicle = TrackedVehicle8 Then
                        SavedFuelValue8 = value
                    ElseIf Vehicle = TrackedVehicle9 Then
                        SavedFuelValue9 = value
                    ElseIf Vehicle = TrackedVehicle10 Then
                        SavedFuelValue10 = value
                    ElseIf Vehicle = TrackedVehicle11 Then
                        SavedFuelValue11 = value
                    ElseIf Vehicle = TrackedVehicle12 Then
                        SavedFuelValue12 = value
                    ElseIf Vehicle = TrackedVehicle13 Then
                        SavedFuelValue13 = value
                    ElseIf Vehicle = TrackedVehicle14 Then
                        SavedFuelValue14 = value
                    ElseIf Vehicle = TrackedVehicle15 Then
                        SavedFuelValue15 = value
                    ElseIf Vehicle = TrackedVehicle16 Then
                        SavedFuelValue16 = value
                    ElseIf Vehicle = TrackedVehicle17 Then
                        SavedFuelValue17 = value
                    ElseIf Vehicle = TrackedVehicle18 Then
                        SavedFuelValue18 = value
                    ElseIf Vehicle = TrackedVehicle19 Then
                        SavedFuelValue19 = value
                    ElseIf Vehicle = TrackedVehicle20 Then
                        SavedFuelValue20 = value
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' View of FuelSum1 to FuelSum20 with the same lookup. Writes are rounded to whole numbers
    ''' by CInt, and an untouched slot reads 0.
    ''' </summary>
    Property Summary(Vehicle As Vehicle) As Single
        Get
            ' The gates are the same as in Fuel and SecondaryFuel, so all three views stay aligned
            ' on the same slot number for a given vehicle.
            If SavedVehicles IsNot Nothing
                If SavedVehicles.Contains(Vehicle) Then
                    If Vehicle = TrackedVehicle1 Then
                        Return FuelSum1
                    ElseIf Vehicle = TrackedVehicle2 Then
                        Return FuelSum2
                    ElseIf Vehicle = TrackedVehicle3 Then
                        Return FuelSum3
                    ElseIf Vehicle = TrackedVehicle4 Then
                        Return FuelSum4
                    ElseIf Vehicle = TrackedVehicle5 Then
                        Return FuelSum5
                    ElseIf Vehicle = TrackedVehicle6 Then
                        Return FuelSum6
                    ElseIf Vehicle = TrackedVehicle7 Then
                        Return FuelSum7
                    ElseIf Vehicle = TrackedVehicle8 Then
                        Return FuelSum8
                    ElseIf Vehicle = TrackedVehicle9 Then
                        Return FuelSum9
                    ElseIf Vehicle = TrackedVehicle10 Then
                        Return FuelSum10
                    ElseIf Vehicle = TrackedVehicle11 Then
                        Return FuelSum11
                    ElseIf Vehicle = TrackedVehicle12 Then
                        Return FuelSum12
                    ElseIf Vehicle = TrackedVehicle13 Then
                        Return FuelSum13
                    ElseIf Vehicle = TrackedVehicle14 Then
                        Return FuelSum14
                    ElseIf Vehicle = TrackedVehicle15 Then
                        Return FuelSum15
                    ElseIf Vehicle = TrackedVehicle16 Then
                        Return FuelSum16
                    ElseIf Vehicle = TrackedVehicle17 Then
                        Return FuelSum17
                    ElseIf Vehicle = TrackedVehicle18 Then
                        Return FuelSum18
                    ElseIf Vehicle = TrackedVehicle19 Then
                        Return FuelSum19
                    ElseIf Vehicle = TrackedVehicle20 Then
                        Return FuelSum20
                    Else
                        ' All three fallbacks return 0, the same value an untouched slot holds.
                        Return 0.0F
                    End If
                Else
                    Return 0.0F
                End If
            Else
                Return 0.0F
            End If
        End Get
        Set(value As Single)
            ' Unlike the other two setters, this one writes through CInt. CInt rounds half to
            ' even, so 2.5 stores 2 and 3.5 stores 4. A value outside the Integer range throws
            ' OverflowException instead of being stored.
            If SavedVehicles IsNot Nothing Then
                If SavedVehicles.Contains(Vehicle) Then
                    If Vehicle = TrackedVehicle1 Then
                        ' Example: writing 41.6 for the vehicle in TrackedVehicle1 stores 42 in
                        ' FuelSum1, and the getter then returns 42 as a Single.
                        FuelSum1 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle2 Then
                        FuelSum2 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle3 Then
                        FuelSum3 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle4 Then
                        FuelSum4 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle5 Then
                        FuelSum5 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle6 Then
                        FuelSum6 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle7 Then
                        FuelSum7 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle8 Then
                        FuelSum8 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle9 Then
                        FuelSum9 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle10 Then
                        FuelSum10 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle11 Then
                        FuelSum11 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle12 Then
                        FuelSum12 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle13 Then
                        FuelSum13 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle14 Then
                        FuelSum14 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle15 Then
                        FuelSum15 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle16 Then
                        FuelSum16 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle17 Then
                        FuelSum17 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle18 Then
                        FuelSum18 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle19 Then
                        FuelSum19 = CInt(value)
                    ElseIf Vehicle = TrackedVehicle20 Then
                        FuelSum20 = CInt(value)
                    End If
                End If
            End If
        End Set
    End Property
End Class
