' Declares the fields of a Script subclass and nothing else: public settings (switches, key
' bindings, Single tuning values, model name strings and x/y coordinate pairs), public Vector3
' positions and Blip references, private counters and running totals, twenty vehicle slots,
' drawing objects, and lists of vehicles, blips and positions. With no constructor or initializer
' here beyond NextVehicleSlot = 1, every other field starts at its type default: 0, False,
' Keys.None, a zero Vector3, or Nothing for strings, Blips, Vehicles, lists and UI objects. Public
' fields can be read and written by any code holding the script instance, while the Dim fields are
' private to the class.
Imports System.Windows.Forms
Imports GTA
Imports GTA.Math
Imports System.Media
Imports System.Drawing
Imports GTA.Native
Partial Public Class FuelReloaded3
    Inherits Script
#Region "Settings"
    ''' <summary>
    ''' Gauge placement and size are Int32, while the GasBox fields further down are Int16, so
    ''' values copied between the two groups narrow or widen.
    ''' </summary>
    Public GaugeX As Int32
    Public GaugeY As Int32
    Public GaugeWidth As Int32
    Public GaugeHeight As Int32
    Public OneGauge As Boolean
    Public ThrottleBased As Boolean
    Public ContextToRefuel As Boolean
    Public EnableCustomRefuelKey As Boolean
    ''' <summary>
    ''' Keys fields default to Keys.None until assigned, so an unset binding matches no real key.
    ''' </summary>
    Public CustomRefuelKey As Keys
    Public EnableFastRefuelKey As Boolean
    Public FastRefuelKey As Keys
    Public RequiresMoney As Boolean
    Public EnableRefuelWithJerryCan As Boolean
    Public RefuelWithJerryCanKey As Keys
    Public EnableBlipsInTheStart As Boolean
    Public EnableToggleBlipsKey As Boolean
    Public ToggleBlipsKey As Keys
    Public LinkWithTank As Boolean
    Public DisableSparkEffectAtLowFuel As Boolean
    ''' <summary>
    ''' Int16 bounds for the random range are -32768 to 32767. The declarations put no ordering
    ''' between the minimum and the maximum.
    ''' </summary>
    Public RandomFuelMin As Int16
    Public RandomFuelMax As Int16
    Public EnableFuel As Boolean
    Public EnablePlanes As Boolean
    Public EnableHelis As Boolean
    Public EnableBoats As Boolean
    Public EnableEcars As Boolean
    Public EnableHybridCars As Boolean
    Public EnableMethanolCars As Boolean
    ''' <summary>
    ''' One full price per kind of vehicle or power source. There is no hybrid price, although
    ''' HybridRange and the hybrid model names exist.
    ''' </summary>
    Public FourwheelsFullPrice As Single
    Public BikeFullPrice As Single
    Public PlaneFullPrice As Single
    Public HeliFullPrice As Single
    Public BoatFullPrice As Single
    Public EcarFullPrice As Single
    Public MethanolFullPrice As Single
    ''' <summary>
    ''' Eight range values, one more than the prices because HybridRange has no matching price. All
    ''' are Single and start at 0.
    ''' </summary>
    Public FourwheelsRange As Single
    Public BikeRange As Single
    Public PlaneRange As Single
    Public HeliRange As Single
    Public BoatRange As Single
    Public EcarRange As Single
    Public HybridRange As Single
    Public MethanolRange As Single
    ''' <summary>
    ''' Refuelling and recharging times are Single. Electric charging has two entries, a normal and
    ''' a fast one.
    ''' </summary>
    Public FourWheelsRefuelingTime As Single
    Public BikeRefuelingTime As Single
    Public PlaneRefuelingTime As Single
    Public HeliRefuelingTime As Single
    Public BoatRefuelingTime As Single
    Public RechargingTime As Single
    Public RechargingFastTime As Single
    Public MethanolRefuelingTime As Single
    ''' <summary>
    ''' Ten model name strings for this group, three each for the hybrid, methanol and coil groups
    ''' below. Unassigned entries stay Nothing, not an empty string.
    ''' </summary>
    Public AddonModelEcar1 As String
    Public AddonModelEcar2 As String
    Public AddonModelEcar3 As String
    Public AddonModelEcar4 As String
    Public AddonModelEcar5 As String
    Public AddonModelEcar6 As String
    Public AddonModelEcar7 As String
    Public AddonModelEcar8 As String
    Public AddonModelEcar9 As String
    Public AddonModelEcar10 As String
    Public AddonModelHybrid1 As String
    Public AddonModelHybrid2 As String
    Public AddonModelHybrid3 As String
    Public AddonModelMethanol1 As String
    Public AddonModelMethanol2 As String
    Public AddonModelMethanol3 As String
    Public CoilModel1 As String
    Public CoilModel2 As String
    Public CoilModel3 As String
    ''' <summary>
    ''' Thirty station coordinates held as separate x and y Singles with no height value. The Coil
    ''' and gsce positions further down are full Vector3 values.
    ''' </summary>
    Public Station1x As Single
    Public Station1y As Single
    Public Station2x As Single
    Public Station2y As Single
    Public Station3x As Single
    Public Station3y As Single
    Public Station4x As Single
    Public Station4y As Single
    Public Station5x As Single
    Public Station5y As Single
    Public Station6x As Single
    Public Station6y As Single
    Public Station7x As Single
    Public Station7y As Single
    Public Station8x As Single
    Public Station8y As Single
    Public Station9x As Single
    Public Station9y As Single
    Public Station10x As Single
    Public Station10y As Single
    Public Station11x As Single
    Public Station11y As Single
    Public Station12x As Single
    Public Station12y As Single
    Public Station13x As Single
    Public Station13y As Single
    Public Station14x As Single
    Public Station14y As Single
    Public Station15x As Single
    Public Station15y As Single
    Public Station16x As Single
    Public Station16y As Single
    Public Station17x As Single
    Public Station17y As Single
    Public Station18x As Single
    Public Station18y As Single
    Public Station19x As Single
    Public Station19y As Single
    Public Station20x As Single
    Public Station20y As Single
    Public Station21x As Single
    Public Station21y As Single
    Public Station22x As Single
    Public Station22y As Single
    Public Station23x As Single
    Public Station23y As Single
    Public Station24x As Single
    Public Station24y As Single
    Public Station25x As Single
    Public Station25y As Single
    Public Station26x As Single
    Public Station26y As Single
    Public Station27x As Single
    Public Station27y As Single
    Public Station28x As Single
    Public Station28y As Single
    Public Station29x As Single
    Public Station29y As Single
    Public Station30x As Single
    Public Station30y As Single
    ''' <summary>
    ''' Ten x/y pairs here, numbered 1 to 10 like the heli, boat, electric and methanol groups. The
    ''' fast electric group has 25.
    ''' </summary>
    Public StationPlane1x As Single
    Public StationPlane1y As Single
    Public StationPlane2x As Single
    Public StationPlane2y As Single
    Public StationPlane3x As Single
    Public StationPlane3y As Single
    Public StationPlane4x As Single
    Public StationPlane4y As Single
    Public StationPlane5x As Single
    Public StationPlane5y As Single
    Public StationPlane6x As Single
    Public StationPlane6y As Single
    Public StationPlane7x As Single
    Public StationPlane7y As Single
    Public StationPlane8x As Single
    Public StationPlane8y As Single
    Public StationPlane9x As Single
    Public StationPlane9y As Single
    Public StationPlane10x As Single
    Public StationPlane10y As Single
    ''' <summary>
    ''' Ten heli station x/y pairs, stored the same way as the plane pairs.
    ''' </summary>
    Public StationHeli1x As Single
    Public StationHeli1y As Single
    Public StationHeli2x As Single
    Public StationHeli2y As Single
    Public StationHeli3x As Single
    Public StationHeli3y As Single
    Public StationHeli4x As Single
    Public StationHeli4y As Single
    Public StationHeli5x As Single
    Public StationHeli5y As Single
    Public StationHeli6x As Single
    Public StationHeli6y As Single
    Public StationHeli7x As Single
    Public StationHeli7y As Single
    Public StationHeli8x As Single
    Public StationHeli8y As Single
    Public StationHeli9x As Single
    Public StationHeli9y As Single
    Public StationHeli10x As Single
    Public StationHeli10y As Single
    ''' <summary>
    ''' Ten boat station x/y pairs.
    ''' </summary>
    Public StationBoat1x As Single
    Public StationBoat1y As Single
    Public StationBoat2x As Single
    Public StationBoat2y As Single
    Public StationBoat3x As Single
    Public StationBoat3y As Single
    Public StationBoat4x As Single
    Public StationBoat4y As Single
    Public StationBoat5x As Single
    Public StationBoat5y As Single
    Public StationBoat6x As Single
    Public StationBoat6y As Single
    Public StationBoat7x As Single
    Public StationBoat7y As Single
    Public StationBoat8x As Single
    Public StationBoat8y As Single
    Public StationBoat9x As Single
    Public StationBoat9y As Single
    Public StationBoat10x As Single
    Public StationBoat10y As Single
    ''' <summary>
    ''' Ten electric station x/y pairs, separate from the 25 fast ones below.
    ''' </summary>
    Public StationEcar1x As Single
    Public StationEcar1y As Single
    Public StationEcar2x As Single
    Public StationEcar2y As Single
    Public StationEcar3x As Single
    Public StationEcar3y As Single
    Public StationEcar4x As Single
    Public StationEcar4y As Single
    Public StationEcar5x As Single
    Public StationEcar5y As Single
    Public StationEcar6x As Single
    Public StationEcar6y As Single
    Public StationEcar7x As Single
    Public StationEcar7y As Single
    Public StationEcar8x As Single
    Public StationEcar8y As Single
    Public StationEcar9x As Single
    Public StationEcar9y As Single
    Public StationEcar10x As Single
    Public StationEcar10y As Single
    ''' <summary>
    ''' Twenty-five x/y pairs, the largest group after the thirty general stations.
    ''' </summary>
    Public StationEcarFast1x As Single
    Public StationEcarFast1y As Single
    Public StationEcarFast2x As Single
    Public StationEcarFast2y As Single
    Public StationEcarFast3x As Single
    Public StationEcarFast3y As Single
    Public StationEcarFast4x As Single
    Public StationEcarFast4y As Single
    Public StationEcarFast5x As Single
    Public StationEcarFast5y As Single
    Public StationEcarFast6x As Single
    Public StationEcarFast6y As Single
    Public StationEcarFast7x As Single
    Public StationEcarFast7y As Single
    Public StationEcarFast8x As Single
    Public StationEcarFast8y As Single
    Public StationEcarFast9x As Single
    Public StationEcarFast9y As Single
    Public StationEcarFast10x As Single
    Public StationEcarFast10y As Single
    Public StationEcarFast11x As Single
    Public StationEcarFast11y As Single
    Public StationEcarFast12x As Single
    Public StationEcarFast12y As Single
    Public StationEcarFast13x As Single
    Public StationEcarFast13y As Single
    Public StationEcarFast14x As Single
    Public StationEcarFast14y As Single
    Public StationEcarFast15x As Single
    Public StationEcarFast15y As Single
    Public StationEcarFast16x As Single
    Public StationEcarFast16y As Single
    Public StationEcarFast17x As Single
    Public StationEcarFast17y As Single
    Public StationEcarFast18x As Single
    Public StationEcarFast18y As Single
    Public StationEcarFast19x As Single
    Public StationEcarFast19y As Single
    Public StationEcarFast20x As Single
    Public StationEcarFast20y As Single
    Public StationEcarFast21x As Single
    Public StationEcarFast21y As Single
    Public StationEcarFast22x As Single
    Public StationEcarFast22y As Single
    Public StationEcarFast23x As Single
    Public StationEcarFast23y As Single
    Public StationEcarFast24x As Single
    Public StationEcarFast24y As Single
    Public StationEcarFast25x As Single
    Public StationEcarFast25y As Single
    ''' <summary>
    ''' Ten methanol station x/y pairs, the last group in the settings region.
    ''' </summary>
    Public StationMethanol1x As Single
    Public StationMethanol1y As Single
    Public StationMethanol2x As Single
    Public StationMethanol2y As Single
    Public StationMethanol3x As Single
    Public StationMethanol3y As Single
    Public StationMethanol4x As Single
    Public StationMethanol4y As Single
    Public StationMethanol5x As Single
    Public StationMethanol5y As Single
    Public StationMethanol6x As Single
    Public StationMethanol6y As Single
    Public StationMethanol7x As Single
    Public StationMethanol7y As Single
    Public StationMethanol8x As Single
    Public StationMethanol8y As Single
    Public StationMethanol9x As Single
    Public StationMethanol9y As Single
    Public StationMethanol10x As Single
    Public StationMethanol10y As Single
#End Region
    ''' <summary>
    ''' Int16, so this identifier holds values from -32768 to 32767.
    ''' </summary>
    Public VehicleSaveID As Int16
    ''' <summary>
    ''' A String that is Nothing until assigned. Concatenating Nothing with &amp; in VB yields the
    ''' other operand unchanged.
    ''' </summary>
    Public GameDirectory As String
#Region "Coordinates"
    ''' <summary>
    ''' Box position and size are Int16. Putting them into a Point or Size widens them to Int32 with
    ''' no loss.
    ''' </summary>
    Public GasBoxX As Int16
    Public GasBoxY As Int16
    Public GasBoxWidth As Int16
    Public GasBoxHeight As Int16
    ''' <summary>
    ''' In each Vector3 series in this region the first field has no number suffix. Here
    ''' CoilGaugePosition is followed by CoilGaugePosition2 through CoilGaugePosition30, thirty
    ''' values in all.
    ''' </summary>
    Public CoilGaugePosition As Vector3
    Public CoilGaugePosition2 As Vector3
    Public CoilGaugePosition3 As Vector3
    Public CoilGaugePosition4 As Vector3
    Public CoilGaugePosition5 As Vector3
    Public CoilGaugePosition6 As Vector3
    Public CoilGaugePosition7 As Vector3
    Public CoilGaugePosition8 As Vector3
    Public CoilGaugePosition9 As Vector3
    Public CoilGaugePosition10 As Vector3
    Public CoilGaugePosition11 As Vector3
    Public CoilGaugePosition12 As Vector3
    Public CoilGaugePosition13 As Vector3
    Public CoilGaugePosition14 As Vector3
    Public CoilGaugePosition15 As Vector3
    Public CoilGaugePosition16 As Vector3
    Public CoilGaugePosition17 As Vector3
    Public CoilGaugePosition18 As Vector3
    Public CoilGaugePosition19 As Vector3
    Public CoilGaugePosition20 As Vector3
    Public CoilGaugePosition21 As Vector3
    Public CoilGaugePosition22 As Vector3
    Public CoilGaugePosition23 As Vector3
    Public CoilGaugePosition24 As Vector3
    Public CoilGaugePosition25 As Vector3
    Public CoilGaugePosition26 As Vector3
    Public CoilGaugePosition27 As Vector3
    Public CoilGaugePosition28 As Vector3
    Public CoilGaugePosition29 As Vector3
    Public CoilGaugePosition30 As Vector3
    ''' <summary>
    ''' Ten heli positions, from CoilHeliPosition to CoilHeliPosition10, with the same unsuffixed
    ''' first name.
    ''' </summary>
    Public CoilHeliPosition As Vector3
    Public CoilHeliPosition2 As Vector3
    Public CoilHeliPosition3 As Vector3
    Public CoilHeliPosition4 As Vector3
    Public CoilHeliPosition5 As Vector3
    Public CoilHeliPosition6 As Vector3
    Public CoilHeliPosition7 As Vector3
    Public CoilHeliPosition8 As Vector3
    Public CoilHeliPosition9 As Vector3
    Public CoilHeliPosition10 As Vector3
    ''' <summary>
    ''' Ten plane positions, CoilPlanePosition through CoilPlanePosition10.
    ''' </summary>
    Public CoilPlanePosition As Vector3
    Public CoilPlanePosition2 As Vector3
    Public CoilPlanePosition3 As Vector3
    Public CoilPlanePosition4 As Vector3
    Public CoilPlanePosition5 As Vector3
    Public CoilPlanePosition6 As Vector3
    Public CoilPlanePosition7 As Vector3
    Public CoilPlanePosition8 As Vector3
    Public CoilPlanePosition9 As Vector3
    Public CoilPlanePosition10 As Vector3
    ''' <summary>
    ''' Ten boat positions, CoilBoatPosition through CoilBoatPosition10.
    ''' </summary>
    Public CoilBoatPosition As Vector3
    Public CoilBoatPosition2 As Vector3
    Public CoilBoatPosition3 As Vector3
    Public CoilBoatPosition4 As Vector3
    Public CoilBoatPosition5 As Vector3
    Public CoilBoatPosition6 As Vector3
    Public CoilBoatPosition7 As Vector3
    Public CoilBoatPosition8 As Vector3
    Public CoilBoatPosition9 As Vector3
    Public CoilBoatPosition10 As Vector3
    ''' <summary>
    ''' Ten vectors, gsce and gsce2 through gsce10.
    ''' </summary>
    Public gsce As Vector3
    Public gsce2 As Vector3
    Public gsce3 As Vector3
    Public gsce4 As Vector3
    Public gsce5 As Vector3
    Public gsce6 As Vector3
    Public gsce7 As Vector3
    Public gsce8 As Vector3
    Public gsce9 As Vector3
    Public gsce10 As Vector3
    ''' <summary>
    ''' Twenty-five vectors, gscef and gscef2 through gscef25, the same count as the StationEcarFast
    ''' pairs.
    ''' </summary>
    Public gscef As Vector3
    Public gscef2 As Vector3
    Public gscef3 As Vector3
    Public gscef4 As Vector3
    Public gscef5 As Vector3
    Public gscef6 As Vector3
    Public gscef7 As Vector3
    Public gscef8 As Vector3
    Public gscef9 As Vector3
    Public gscef10 As Vector3
    Public gscef11 As Vector3
    Public gscef12 As Vector3
    Public gscef13 As Vector3
    Public gscef14 As Vector3
    Public gscef15 As Vector3
    Public gscef16 As Vector3
    Public gscef17 As Vector3
    Public gscef18 As Vector3
    Public gscef19 As Vector3
    Public gscef20 As Vector3
    Public gscef21 As Vector3
    Public gscef22 As Vector3
    Public gscef23 As Vector3
    Public gscef24 As Vector3
    Public gscef25 As Vector3
    ''' <summary>
    ''' Ten methanol positions, CoilMethanolPosition through CoilMethanolPosition10.
    ''' </summary>
    Public CoilMethanolPosition As Vector3
    Public CoilMethanolPosition2 As Vector3
    Public CoilMethanolPosition3 As Vector3
    Public CoilMethanolPosition4 As Vector3
    Public CoilMethanolPosition5 As Vector3
    Public CoilMethanolPosition6 As Vector3
    Public CoilMethanolPosition7 As Vector3
    Public CoilMethanolPosition8 As Vector3
    Public CoilMethanolPosition9 As Vector3
    Public CoilMethanolPosition10 As Vector3
#End Region
    ''' <summary>
    ''' Numbering starts at 0, so there are 31 GasStationBlip fields, 0 to 30. CustomBlip runs 1 to
    ''' 30, which means an index shared by both series lines up only if it skips GasStationBlip0.
    ''' </summary>
    Public GasStationBlip0 As Blip
    Public GasStationBlip1 As Blip
    Public GasStationBlip2 As Blip
    Public GasStationBlip3 As Blip
    Public GasStationBlip4 As Blip
    Public GasStationBlip5 As Blip
    Public GasStationBlip6 As Blip
    Public GasStationBlip7 As Blip
    Public GasStationBlip8 As Blip
    Public GasStationBlip9 As Blip
    Public GasStationBlip10 As Blip
    Public GasStationBlip11 As Blip
    Public GasStationBlip12 As Blip
    Public GasStationBlip13 As Blip
    Public GasStationBlip14 As Blip
    Public GasStationBlip15 As Blip
    Public GasStationBlip16 As Blip
    Public GasStationBlip17 As Blip
    Public GasStationBlip18 As Blip
    Public GasStationBlip19 As Blip
    Public GasStationBlip20 As Blip
    Public GasStationBlip21 As Blip
    Public GasStationBlip22 As Blip
    Public GasStationBlip23 As Blip
    Public GasStationBlip24 As Blip
    Public GasStationBlip25 As Blip
    Public GasStationBlip26 As Blip
    Public GasStationBlip27 As Blip
    Public GasStationBlip28 As Blip
    Public GasStationBlip29 As Blip
    Public GasStationBlip30 As Blip
    ''' <summary>
    ''' Thirty custom blips, each Nothing until a Blip is assigned. Calling a member on an
    ''' unassigned one throws NullReferenceException.
    ''' </summary>
    Public CustomBlip1 As Blip
    Public CustomBlip2 As Blip
    Public CustomBlip3 As Blip
    Public CustomBlip4 As Blip
    Public CustomBlip5 As Blip
    Public CustomBlip6 As Blip
    Public CustomBlip7 As Blip
    Public CustomBlip8 As Blip
    Public CustomBlip9 As Blip
    Public CustomBlip10 As Blip
    Public CustomBlip11 As Blip
    Public CustomBlip12 As Blip
    Public CustomBlip13 As Blip
    Public CustomBlip14 As Blip
    Public CustomBlip15 As Blip
    Public CustomBlip16 As Blip
    Public CustomBlip17 As Blip
    Public CustomBlip18 As Blip
    Public CustomBlip19 As Blip
    Public CustomBlip20 As Blip
    Public CustomBlip21 As Blip
    Public CustomBlip22 As Blip
    Public CustomBlip23 As Blip
    Public CustomBlip24 As Blip
    Public CustomBlip25 As Blip
    Public CustomBlip26 As Blip
    Public CustomBlip27 As Blip
    Public CustomBlip28 As Blip
    Public CustomBlip29 As Blip
    Public CustomBlip30 As Blip
    ''' <summary>
    ''' VB integer arithmetic is overflow-checked by default. Stepping an Int16 such as
    ''' NextVehicleSlot, GaugeStep or GaugeStepSecondary past 32767 throws OverflowException instead
    ''' of wrapping to -32768.
    ''' </summary>
    Dim NextVehicleSlot As Int16 = 1
    ''' <summary>
    ''' Both gauge step counters are private Int16 values starting at 0, so they are subject to the
    ''' overflow rule noted for NextVehicleSlot.
    ''' </summary>
    Dim GaugeStep As Int16
    Dim GaugeStepSecondary As Int16
    ''' <summary>
    ''' Int32 total. Checked arithmetic throws OverflowException past 2,147,483,647 rather than
    ''' wrapping.
    ''' </summary>
    Dim sum As Int32
    ''' <summary>
    ''' Twenty Int32 totals, FuelSum1 to FuelSum20, the same count as the TrackedVehicle slots and
    ''' the sume values.
    ''' </summary>
    Dim FuelSum1 As Int32
    Dim FuelSum2 As Int32
    Dim FuelSum3 As Int32
    Dim FuelSum4 As Int32
    Dim FuelSum5 As Int32
    Dim FuelSum6 As Int32
    Dim FuelSum7 As Int32
    Dim FuelSum8 As Int32
    Dim FuelSum9 As Int32
    Dim FuelSum10 As Int32
    Dim FuelSum11 As Int32
    Dim FuelSum12 As Int32
    Dim FuelSum13 As Int32
    Dim FuelSum14 As Int32
    Dim FuelSum15 As Int32
    Dim FuelSum16 As Int32
    Dim FuelSum17 As Int32
    Dim FuelSum18 As Int32
    Dim FuelSum19 As Int32
    Dim FuelSum20 As Int32

#Region "Manager Vehicles"
    ''' <summary>
    ''' Twenty private vehicle slots, TrackedVehicle1 to TrackedVehicle20, all Nothing at start.
    ''' NextVehicleSlot begins at 1, the lowest suffix in this series.
    ''' </summary>
    Dim TrackedVehicle1 As Vehicle
    Dim TrackedVehicle2 As Vehicle
    Dim TrackedVehicle3 As Vehicle
    Dim TrackedVehicle4 As Vehicle
    Dim TrackedVehicle5 As Vehicle
    Dim TrackedVehicle6 As Vehicle
    Dim TrackedVehicle7 As Vehicle
    Dim TrackedVehicle8 As Vehicle
    Dim TrackedVehicle9 As Vehicle
    Dim TrackedVehicle10 As Vehicle
    Dim TrackedVehicle11 As Vehicle
    Dim TrackedVehicle12 As Vehicle
    Dim TrackedVehicle13 As Vehicle
    Dim TrackedVehicle14 As Vehicle
    Dim TrackedVehicle15 As Vehicle
    Dim TrackedVehicle16 As Vehicle
    Dim TrackedVehicle17 As Vehicle
    Dim TrackedVehicle18 As Vehicle
    Dim TrackedVehicle19 As Vehicle
    Dim TrackedVehicle20 As Vehicle
#End Region
#Region "Fuel Variables"
    ''' <summary>
    ''' Single keeps about seven significant digits. A level reached by many small steps rarely
    ''' lands exactly on a round number such as 0 or its maximum.
    ''' </summary>
    ''' <summary>
    ''' Only one primary and one secondary charge value are held, not one per tracked vehicle slot.
    ''' </summary>
    Dim sumf As Single
    ''' <summary>
    ''' Twenty Single values, sume1 to sume20, each starting at 0.0.
    ''' </summary>
    Dim sume1 As Single
    Dim sume2 As Single
    Dim sume3 As Single
    Dim sume4 As Single
    Dim sume5 As Single
    Dim sume6 As Single
    Dim sume7 As Single
    Dim sume8 As Single
    Dim sume9 As Single
    Dim sume10 As Single
    Dim sume11 As Single
    Dim sume12 As Single
    Dim sume13 As Single
    Dim sume14 As Single
    Dim sume15 As Single
    Dim sume16 As Single
    Dim sume17 As Single
    Dim sume18 As Single
    Dim sume19 As Single
    Dim sume20 As Single
#End Region
#Region "Draw Gauge Objects"
    ''' <summary>
    ''' Point, Size and Color are System.Drawing structures, so these hold zero values rather than
    ''' Nothing. Point and Size start at (0, 0).
    ''' </summary>
    Dim GaugePosition1 As Point
    Dim GaugePosition2 As Point
    Dim GaugePosition3 As Point
    Dim size1 As Size
    Dim size2 As Size
    Dim size3 As Size
    ''' <summary>
    ''' The default Color is Color.Empty, whose alpha is 0, so anything drawn with it before
    ''' assignment is fully transparent.
    ''' </summary>
    Dim color5 As Color
    ''' <summary>
    ''' UIRectangle is a class, so these three are Nothing until constructed. Drawing through one
    ''' before that throws NullReferenceException.
    ''' </summary>
    Dim rect1 As UIRectangle
    Dim rect2 As UIRectangle
    Dim rect3 As UIRectangle
#End Region
#Region "Lists"
    ''' <summary>
    ''' Declared without New, so each list is Nothing until one is assigned. Calling Add or For Each
    ''' on it earlier throws NullReferenceException.
    ''' </summary>
    Public SavedVehicles As List(Of Vehicle)
    Public Blips As List(Of Blip)
    Public BlipsCustom As List(Of Blip)
    ''' <summary>
    ''' Seven position lists, one per station kind (general, electric, fast electric, plane, heli,
    ''' boat, methanol). Each kind has a matching Custom list below.
    ''' </summary>
    Public GasStations As List(Of Vector3)
    Public GasStationsECar As List(Of Vector3)
    Public GasStationsECarFast As List(Of Vector3)
    Public GasStationsPlane As List(Of Vector3)
    Public GasStationsHeli As List(Of Vector3)
    Public GasStationsBoat As List(Of Vector3)
    Public GasStationsMethanol As List(Of Vector3)
    Public GasStationsCustom As List(Of Vector3)
    Public GasStationsCustomECar As List(Of Vector3)
    Public GasStationsCustomECarFast As List(Of Vector3)
    Public GasStationsCustomPlane As List(Of Vector3)
    Public GasStationsCustomHeli As List(Of Vector3)
    Public GasStationsCustomBoat As List(Of Vector3)
    Public GasStationsCustomMethanol As List(Of Vector3)
#End Region
#Region "Coil Display"
    ''' <summary>
    ''' The coil rectangle and text, like DistanceLeftText, are public UI objects that stay Nothing
    ''' until created.
    ''' </summary>
    Public CoilRect As UIRectangle
    Public CoilText As UIText
#End Region
    Public DistanceLeftText As UIText
End Class
