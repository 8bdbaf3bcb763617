Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.Math
Imports System.Linq
Imports GTA
Imports GTA.Math
Imports GTA.Native

Partial Public Class FuelReloaded3
    Inherits Script

    ''' <summary>
    ''' Reads and writes a vehicle's electric charge total. An untracked or unslotted vehicle reads
    ''' 0, the same as a tracked vehicle with no charge, so 0 alone does not tell the caller which
    ''' case applied.
    ''' </summary>
    Public Property SummaryECar(Vehicle As Vehicle) As Single
        Get
            ' The three nested gates are checked in order: the list exists, the list contains the
            ' vehicle, and a TrackedVehicle field equals it. The first gate that fails decides the
            ' 0 returned. VehicleID uses the same gates in the same order, so a nonzero VehicleID
            ' for a vehicle means this getter reads a real sume field for it.
            If SavedVehicles IsNot Nothing Then
                ' Contains runs on every read, before any of the twenty slot comparisons. Every
                ' call pays that cost, whichever slot finally matches and even when the vehicle
                ' sits in slot 1.
                If SavedVehicles.Contains(Vehicle) Then
                    ' Every property walks the slots in this same order. Keeping all of them in
                    ' step is what makes a vehicle map to the same slot everywhere.
                    If Vehicle = TrackedVehicle1 Then
                        ' Slot 1 is tested first and wins any tie. If TrackedVehicle1 and
                        ' TrackedVehicle4 refer to the same vehicle, reads come from sume1, and
                        ' sume4 cannot be reached through this property while that is so.
                        Return sume1
                    ElseIf Vehicle = TrackedVehicle2 Then
                        Return sume2
                    ElseIf Vehicle = TrackedVehicle3 Then
                        Return sume3
                    ElseIf Vehicle = TrackedVehicle4 Then
                        Return sume4
                    ElseIf Vehicle = TrackedVehicle5 Then
                        Return sume5
                    ElseIf Vehicle = TrackedVehicle6 Then
                        Return sume6
                    ElseIf Vehicle = TrackedVehicle7 Then
                        Return sume7
                    ElseIf Vehicle = TrackedVehicle8 Then
                        Return sume8
                    ElseIf Vehicle = TrackedVehicle9 Then
                        Return sume9
                    ElseIf Vehicle = TrackedVehicle10 Then
                        ' Slots 10 to 20 follow the same pattern. There is no field past
                        ' TrackedVehicle20, so a listed vehicle beyond the twenty slots always
                        ' reads 0 here.
                        Return sume10
                    ElseIf Vehicle = TrackedVehicle11 Then
                        Return sume11
                    ElseIf Vehicle = TrackedVehicle12 Then
                        Return sume12
                    ElseIf Vehicle = TrackedVehicle13 Then
                        Return sume13
                    ElseIf Vehicle = TrackedVehicle14 Then
                        Return sume14
                    ElseIf Vehicle = TrackedVehicle15 Then
                        Return sume15
                    ElseIf Vehicle = TrackedVehicle16 Then
                        Return sume16
                    ElseIf Vehicle = TrackedVehicle17 Then
                        Return sume17
                    ElseIf Vehicle = TrackedVehicle18 Then
                        Return sume18
                    ElseIf Vehicle = TrackedVehicle19 Then
                        Return sume19
                    ElseIf Vehicle = TrackedVehicle20 Then
                        Return sume20
                    Else
                        ' The vehicle is in SavedVehicles but VehicleID never gave it a slot.
                        Return 0
                    End If
                Else
                    ' Also reached when a vehicle has been taken out of SavedVehicles but a slot
                    ' still points at it. The slot keeps its values, and they read back again if
                    ' the vehicle is re-added.
                    Return 0
                End If
            Else
                ' SavedVehicles being Nothing gives 0 instead of an exception. The getter can
                ' therefore be called before the list has been created, and the caller receives
                ' the same 0 as for an unlisted vehicle.
                Return 0
            End If
        End Get
        Set(value As Single)
            ' Same two gates as the getter. A vehicle that fails either one is ignored without
            ' error.
            If SavedVehicles IsNot Nothing Then
                ' A write for a vehicle outside the list is dropped. Writing 12.5 and then reading
                ' back gives 0 for such a vehicle, not 12.5, and nothing signals that the write
                ' was lost.
                If SavedVehicles.Contains(Vehicle) Then
                    ' The ElseIf chain writes only the first matching slot. Writes therefore land
                    ' in the same field the getter reads, and a value written is the value read
                    ' back, even when a vehicle appears in two slots.
                    If Vehicle = TrackedVehicle1 Then
                        ' The value is stored as given, with no clamping. A negative or very large
                        ' charge is kept and returned unchanged by the next read.
                        sume1 = value
                    ElseIf Vehicle = TrackedVehicle2 Then
                        sume2 = value
                    ElseIf Vehicle = TrackedVehicle3 Then
                        sume3 = value
                    ElseIf Vehicle = TrackedVehicle4 Then
                        sume4 = value
                    ElseIf Vehicle = TrackedVehicle5 Then
                        sume5 = value
                    ElseIf Vehicle = TrackedVehicle6 Then
                        sume6 = value
                    ElseIf Vehicle = TrackedVehicle7 Then
                        sume7 = value
                    ElseIf Vehicle = TrackedVehicle8 Then
                        sume8 = value
                    ElseIf Vehicle = TrackedVehicle9 Then
                        sume9 = value
                    ElseIf Vehicle = TrackedVehicle10 Then
                        sume10 = value
                    ElseIf Vehicle = TrackedVehicle11 Then
                        sume11 = value
                    ElseIf Vehicle = TrackedVehicle12 Then
                        sume12 = value
                    ElseIf Vehicle = TrackedVehicle13 Then
                        sume13 = value
                    ElseIf Vehicle = TrackedVehicle14 Then
                        sume14 = value
                    ElseIf Vehicle = TrackedVehicle15 Then
                        sume15 = value
                    ElseIf Vehicle = TrackedVehicle16 Then
                        sume16 = value
                    ElseIf Vehicle = TrackedVehicle17 Then
                        sume17 = value
                    ElseIf Vehicle = TrackedVehicle18 Then
                        sume18 = value
                    ElseIf Vehicle = TrackedVehicle19 Then
                        sume19 = value
                    ElseIf Vehicle = TrackedVehicle20 Then
                        sume20 = value
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Per-vehicle tank capacity. A result of 0 may only mean the vehicle is not tracked, so a
    ''' caller that divides by this value has to handle 0.
    ''' </summary>
    Public Property FuelLevelMax(Vehicle As Vehicle) As Single
        Get
            ' FuelLevelMax(v) is this class's per-slot store. It is separate from the vehicle's
            ' own FuelLevelMax member, which ScriptException reads through
            ' LastVehicle.FuelLevelMax. Writing one does not change the other.
            If SavedVehicles IsNot Nothing Then
                ' An unlisted or unslotted vehicle also gives 0 here. In Single arithmetic a ratio
                ' such as 30 / 0 gives positive infinity, not an exception, so a bad ratio passes
                ' on silently unless 0 is caught before dividing.
                If SavedVehicles.Contains(Vehicle) Then
                    ' Capacities are kept per slot, not per model. Two vehicles of the same model
                    ' in slots 1 and 2 can hold different maxima, for example 65 and 80.
                    If Vehicle = TrackedVehicle1 Then
                        Return FuelLevelMax1
                    ElseIf Vehicle = TrackedVehicle2 Then
                        Return FuelLevelMax2
                    ElseIf Vehicle = TrackedVehicle3 Then
                        Return FuelLevelMax3
                    ElseIf Vehicle = TrackedVehicle4 Then
                        Return FuelLevelMax4
                    ElseIf Vehicle = TrackedVehicle5 Then
                        Return FuelLevelMax5
                    ElseIf Vehicle = TrackedVehicle6 Then
                        Return FuelLevelMax6
                    ElseIf Vehicle = TrackedVehicle7 Then
                        Return FuelLevelMax7
                    ElseIf Vehicle = TrackedVehicle8 Then
                        Return FuelLevelMax8
                    ElseIf Vehicle = TrackedVehicle9 Then
                        Return FuelLevelMax9
                    ElseIf Vehicle = TrackedVehicle10 Then
                        Return FuelLevelMax10
                    ElseIf Vehicle = TrackedVehicle11 Then
                        Return FuelLevelMax11
                    ElseIf Vehicle = TrackedVehicle12 Then
                        Return FuelLevelMax12
                    ElseIf Vehicle = TrackedVehicle13 Then
                        Return FuelLevelMax13
                    ElseIf Vehicle = TrackedVehicle14 Then
                        Return FuelLevelMax14
                    ElseIf Vehicle = TrackedVehicle15 Then
                        Return FuelLevelMax15
                    ElseIf Vehicle = TrackedVehicle16 Then
                        Return FuelLevelMax16
                    ElseIf Vehicle = TrackedVehicle17 Then
                        Return FuelLevelMax17
                    ElseIf Vehicle = TrackedVehicle18 Then
                        Return FuelLevelMax18
                    ElseIf Vehicle = TrackedVehicle19 Then
                        Return FuelLevelMax19
                    ElseIf Vehicle = TrackedVehicle20 Then
                        Return FuelLevelMax20
                    Else
                        ' This fallback covers a listed vehicle that VehicleID never placed in a
                        ' slot. Its result is indistinguishable from the two outer fallbacks
                        ' below.
                        Return 0
                    End If
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End Get
        Set(value As Single)
            ' Values are stored as given, with no check for zero or negative capacity.
            If SavedVehicles IsNot Nothing Then
                ' Writing 60 for a listed but unslotted vehicle is dropped, and a later read still
                ' returns 0. To make the write stick, the vehicle first has to receive a slot
                ' through VehicleID.
                If SavedVehicles.Contains(Vehicle) Then
                    If Vehicle = TrackedVehicle1 Then
                        FuelLevelMax1 = value
                    ElseIf Vehicle = TrackedVehicle2 Then
                        FuelLevelMax2 = value
                    ElseIf Vehicle = TrackedVehicle3 Then
                        FuelLevelMax3 = value
                    ElseIf Vehicle = TrackedVehicle4 Then
                        FuelLevelMax4 = value
                    ElseIf Vehicle = TrackedVehicle5 Then
                        FuelLevelMax5 = value
                    ElseIf Vehicle = TrackedVehicle6 Then
                        FuelLevelMax6 = value
                    ElseIf Vehicle = TrackedVehicle7 Then
                        FuelLevelMax7 = value
                    ElseIf Vehicle = TrackedVehicle8 Then
                        FuelLevelMax8 = value
                    ElseIf Vehicle = TrackedVehicle9 Then
                        FuelLevelMax9 = value
                    ElseIf Vehicle = TrackedVehicle10 Then
                        FuelLevelMax10 = value
                    ElseIf Vehicle = TrackedVehicle11 Then
                        FuelLevelMax11 = value
                    ElseIf Vehicle = TrackedVehicle12 Then
                        FuelLevelMax12 = value
                    ElseIf Vehicle = TrackedVehicle13 Then
                        FuelLevelMax13 = value
                    ElseIf Vehicle = TrackedVehicle14 Then
                        FuelLevelMax14 = value
                    ElseIf Vehicle = TrackedVehicle15 Then
                        FuelLevelMax15 = value
                    ElseIf Vehicle = TrackedVehicle16 Then
                        FuelLevelMax16 = value
                    ElseIf Vehicle = TrackedVehicle17 Then
                        FuelLevelMax17 = value
                    ElseIf Vehicle = TrackedVehicle18 Then
                        FuelLevelMax18 = value
                    ElseIf Vehicle = TrackedVehicle19 Then
                        FuelLevelMax19 = value
                    ElseIf Vehicle = TrackedVehicle20 Then
                        FuelLevelMax20 = value
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Petrol refuel flag for a vehicle. It reads False for an untracked vehicle, so False cannot
    ''' tell "not refuelling" from "not tracked".
    ''' </summary>
    Public Property Recharge(Vehicle As Vehicle) As Boolean
        Get
            ' Recharge is backed by the RefuelFlag fields, not by the FuelFlag fields that
            ' FastCharge uses. The two sets of twenty flags are separate, so setting one property
            ' never changes the other.
            If SavedVehicles IsNot Nothing Then
                If SavedVehicles.Contains(Vehicle) Then
                    ' As with the other properties, a vehicle also held in a later slot has its
                    ' flag read from the earliest matching slot only.
                    If Vehicle = TrackedVehicle1 Then
                        Return RefuelFlag1
                    ElseIf Vehicle = TrackedVehicle2 Then
                        Return RefuelFlag2
                    ElseIf Vehicle = TrackedVehicle3 Then
                        Return RefuelFlag3
                    ElseIf Vehicle = TrackedVehicle4 Then
                        Return RefuelFlag4
                    ElseIf Vehicle = TrackedVehicle5 Then
                        Return RefuelFlag5
                    ElseIf Vehicle = TrackedVehicle6 Then
                        Return RefuelFlag6
                    ElseIf Vehicle = TrackedVehicle7 Then
                        Return RefuelFlag7
                    ElseIf Vehicle = TrackedVehicle8 Then
                        Return RefuelFlag8
                    ElseIf Vehicle = TrackedVehicle9 Then
                        Return RefuelFlag9
                    ElseIf Vehicle = TrackedVehicle10 Then
                        Return RefuelFlag10
                    ElseIf Vehicle = TrackedVehicle11 Then
                        Return RefuelFlag11
                    ElseIf Vehicle = TrackedVehicle12 Then
                        Return RefuelFlag12
                    ElseIf Vehicle = TrackedVehicle13 Then
                        Return RefuelFlag13
                    ElseIf Vehicle = TrackedVehicle14 Then
                        Return RefuelFlag14
                    ElseIf Vehicle = TrackedVehicle15 Then
                        Return RefuelFlag15
                    ElseIf Vehicle = TrackedVehicle16 Then
                        Return RefuelFlag16
                    ElseIf Vehicle = TrackedVehicle17 Then
                        Return RefuelFlag17
                    ElseIf Vehicle = TrackedVehicle18 Then
                        Return RefuelFlag18
                    ElseIf Vehicle = TrackedVehicle19 Then
                        Return RefuelFlag19
                    ElseIf Vehicle = TrackedVehicle20 Then
                        Return RefuelFlag20
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                ' Each of the three fallbacks returns False, the same value a slotted vehicle with
                ' its flag cleared would report.
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Setting True for an untracked or unslotted vehicle has no effect, and a later read
            ' still returns False.
            If SavedVehicles IsNot Nothing Then
                ' Clearing the flag goes through the same gates. Once a vehicle has been taken out
                ' of SavedVehicles, writing False through this property no longer reaches its
                ' slot, and a True left in that RefuelFlag field stays there.
                If SavedVehicles.Contains(Vehicle) Then
                    If Vehicle = TrackedVehicle1 Then
                        ' Writes go to the first matching slot, the same field the getter reads,
                        ' so True written here reads back True for this vehicle.
                        RefuelFlag1 = value
                    ElseIf Vehicle = TrackedVehicle2 Then
                        RefuelFlag2 = value
                    ElseIf Vehicle = TrackedVehicle3 Then
                        RefuelFlag3 = value
                    ElseIf Vehicle = TrackedVehicle4 Then
                        RefuelFlag4 = value
                    ElseIf Vehicle = TrackedVehicle5 Then
                        RefuelFlag5 = value
                    ElseIf Vehicle = TrackedVehicle6 Then
                        RefuelFlag6 = value
                    ElseIf Vehicle = TrackedVehicle7 Then
                        RefuelFlag7 = value
                    ElseIf Vehicle = TrackedVehicle8 Then
                        RefuelFlag8 = value
                    ElseIf Vehicle = TrackedVehicle9 Then
                        RefuelFlag9 = value
                    ElseIf Vehicle = TrackedVehicle10 Then
                        RefuelFlag10 = value
                    ElseIf Vehicle = TrackedVehicle11 Then
                        RefuelFlag11 = value
                    ElseIf Vehicle = TrackedVehicle12 Then
                        RefuelFlag12 = value
                    ElseIf Vehicle = TrackedVehicle13 Then
                        RefuelFlag13 = value
                    ElseIf Vehicle = TrackedVehicle14 Then
                        RefuelFlag14 = value
                    ElseIf Vehicle = TrackedVehicle15 Then
                        RefuelFlag15 = value
                    ElseIf Vehicle = TrackedVehicle16 Then
                        RefuelFlag16 = value
                    ElseIf Vehicle = TrackedVehicle17 Then
                        RefuelFlag17 = value
                    ElseIf Vehicle = TrackedVehicle18 Then
                        RefuelFlag18 = value
                    ElseIf Vehicle = TrackedVehicle19 Then
                        RefuelFlag19 = value
                    ElseIf Vehicle = TrackedVehicle20 Then
                        RefuelFlag20 = value
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Methanol refuel flag for a vehicle. Nothing here stops it and Recharge both being True for
    ''' the same vehicle.
    ''' </summary>
    Public Property MethanolRecharge(Vehicle As Vehicle) As Boolean
        Get
            ' MethanolRecharge is backed by the MethanolRefuelFlag fields, a third set of twenty
            ' flags kept apart from RefuelFlag and FuelFlag. Each property reads and writes only
            ' its own set.
            If SavedVehicles IsNot Nothing Then
                If SavedVehicles.Contains(Vehicle) Then
                    If Vehicle = TrackedVehicle1 Then
                        ' Slot 1 is tested first here as in every other property. A vehicle in
                        ' slots 1 and 6 has its methanol flag read from MethanolRefuelFlag1.
                        Return MethanolRefuelFlag1
                    ElseIf Vehicle = TrackedVehicle2 Then
                        Return MethanolRefuelFlag2
                    ElseIf Vehicle = TrackedVehicle3 Then
                        Return MethanolRefuelFlag3
                    ElseIf Vehicle = TrackedVehicle4 Then
                        Return MethanolRefuelFlag4
                    ElseIf Vehicle = TrackedVehicle5 Then
                        Return MethanolRefuelFlag5
                    ElseIf Vehicle = TrackedVehicle6 Then
                        Return MethanolRefuelFlag6
                    ElseIf Vehicle = TrackedVehicle7 Then
                        Return MethanolRefuelFlag7
                    ElseIf Vehicle = TrackedVehicle8 Then
                        Return MethanolRefuelFlag8
                    ElseIf Vehicle = TrackedVehicle9 Then
                        Return MethanolRefuelFlag9
                    ElseIf Vehicle = TrackedVehicle10 Then
                        Return MethanolRefuelFlag10
                    ElseIf Vehicle = TrackedVehicle11 Then
                        Return MethanolRefuelFlag11
                    ElseIf Vehicle = TrackedVehicle12 Then
                        Return MethanolRefuelFlag12
                    ElseIf Vehicle = TrackedVehicle13 Then
                        Return MethanolRefuelFlag13
                    ElseIf Vehicle = TrackedVehicle14 Then
                        Return MethanolRefuelFlag14
                    ElseIf Vehicle = TrackedVehicle15 Then
                        Return MethanolRefuelFlag15
                    ElseIf Vehicle = TrackedVehicle16 Then
                        Return MethanolRefuelFlag16
                    ElseIf Vehicle = TrackedVehicle17 Then
                        Return MethanolRefuelFlag17
                    ElseIf Vehicle = TrackedVehicle18 Then
                        Return MethanolRefuelFlag18
                    ElseIf Vehicle = TrackedVehicle19 Then
                        Return MethanolRefuelFlag19
                    ElseIf Vehicle = TrackedVehicle20 Then
                        Return MethanolRefuelFlag20
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Setting this flag leaves Recharge untouched. The two flags for one slot can
            ' therefore differ or both be True, and each keeps its value until it is written
            ' again.
            If SavedVehicles IsNot Nothing Then
                If SavedVehicles.Contains(Vehicle) Then
                    If Vehicle = TrackedVehicle1 Then
                        ' The flag is stored as given. Writing the same value twice leaves it
                        ' unchanged and has no other effect.
                        MethanolRefuelFlag1 = value
                    ElseIf Vehicle = TrackedVehicle2 Then
                        MethanolRefuelFlag2 = value
                    ElseIf Vehicle = TrackedVehicle3 Then
                        MethanolRefuelFlag3 = value
                    ElseIf Vehicle = TrackedVehicle4 Then
                        MethanolRefuelFlag4 = value
                    ElseIf Vehicle = TrackedVehicle5 Then
                        MethanolRefuelFlag5 = value
                    ElseIf Vehicle = TrackedVehicle6 Then
                        MethanolRefuelFlag6 = value
                    ElseIf Vehicle = TrackedVehicle7 Then
                        MethanolRefuelFlag7 = value
                    ElseIf Vehicle = TrackedVehicle8 Then
                        MethanolRefuelFlag8 = value
                    ElseIf Vehicle = TrackedVehicle9 Then
                        MethanolRefuelFlag9 = value
                    ElseIf Vehicle = TrackedVehicle10 Then
                        MethanolRefuelFlag10 = value
                    ElseIf Vehicle = TrackedVehicle11 Then
                        MethanolRefuelFlag11 = value
                    ElseIf Vehicle = TrackedVehicle12 Then
                        MethanolRefuelFlag12 = value
                    ElseIf Vehicle = TrackedVehicle13 Then
                        MethanolRefuelFlag13 = value
                    ElseIf Vehicle = TrackedVehicle14 Then
                        MethanolRefuelFlag14 = value
                    ElseIf Vehicle = TrackedVehicle15 Then
                        MethanolRefuelFlag15 = value
                    ElseIf Vehicle = TrackedVehicle16 Then
                        MethanolRefuelFlag16 = value
                    ElseIf Vehicle = TrackedVehicle17 Then
                        MethanolRefuelFlag17 = value
                    ElseIf Vehicle = TrackedVehicle18 Then
                        MethanolRefuelFlag18 = value
                    ElseIf Vehicle = TrackedVehicle19 Then
                        MethanolRefuelFlag19 = value
                    ElseIf Vehicle = TrackedVehicle20 Then
                        MethanolRefuelFlag20 = value
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fast-charge flag for a vehicle. Untracked vehicles read False and ignore writes.
    ''' </summary>
    Public Property FastCharge(Vehicle As Vehicle) As Boolean
        Get
            ' FastCharge is backed by the FuelFlag fields. Anyone tracing where a fast-charge
            ' value is stored has to look under that field name.
            If SavedVehicles IsNot Nothing Then
                If SavedVehicles.Contains(Vehicle) Then
                    ' The lookup order and fallbacks match the other four value properties
                    ' exactly, so a vehicle's FastCharge flag lives in the same slot as its
                    ' charge, capacity and refuel flags.
                    If Vehicle = TrackedVehicle1 Then
                        Return FuelFlag1
                    ElseIf Vehicle = TrackedVehicle2 Then
                        Return FuelFlag2
                    ElseIf Vehicle = TrackedVehicle3 Then
                        Return FuelFlag3
                    ElseIf Vehicle = TrackedVehicle4 Then
                        Return FuelFlag4
                    ElseIf Vehicle = TrackedVehicle5 Then
                        Return FuelFlag5
                    ElseIf Vehicle = TrackedVehicle6 Then
                        Return FuelFlag6
                    ElseIf Vehicle = TrackedVehicle7 Then
                        Return FuelFlag7
                    ElseIf Vehicle = TrackedVehicle8 Then
                        Return FuelFlag8
                    ElseIf Vehicle = TrackedVehicle9 Then
                        Return FuelFlag9
                    ElseIf Vehicle = TrackedVehicle10 Then
                        Return FuelFlag10
                    ElseIf Vehicle = TrackedVehicle11 Then
                        Return FuelFlag11
                    ElseIf Vehicle = TrackedVehicle12 Then
                        Return FuelFlag12
                    ElseIf Vehicle = TrackedVehicle13 Then
                        Return FuelFlag13
                    ElseIf Vehicle = TrackedVehicle14 Then
                        Return FuelFlag14
                    ElseIf Vehicle = TrackedVehicle15 Then
                        Return FuelFlag15
                    ElseIf Vehicle = TrackedVehicle16 Then
                        Return FuelFlag16
                    ElseIf Vehicle = TrackedVehicle17 Then
                        Return FuelFlag17
                    ElseIf Vehicle = TrackedVehicle18 Then
                        Return FuelFlag18
                    ElseIf Vehicle = TrackedVehicle19 Then
                        Return FuelFlag19
                    ElseIf Vehicle = TrackedVehicle20 Then
                        Return FuelFlag20
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If SavedVehicles IsNot Nothing Then
                If SavedVehicles.Contains(Vehicle) Then
                    ' A write through an unlisted or unslotted vehicle is ignored. A read
                    ' afterwards returns False whatever value was written.
                    If Vehicle = TrackedVehicle1 Then
                        FuelFlag1 = value
                    ElseIf Vehicle = TrackedVehicle2 Then
                        FuelFlag2 = value
                    ElseIf Vehicle = TrackedVehicle3 Then
                        FuelFlag3 = value
                    ElseIf Vehicle = TrackedVehicle4 Then
                        FuelFlag4 = value
                    ElseIf Vehicle = TrackedVehicle5 Then
                        FuelFlag5 = value
                    ElseIf Vehicle = TrackedVehicle6 Then
                        FuelFlag6 = value
                    ElseIf Vehicle = TrackedVehicle7 Then
                        FuelFlag7 = value
                    ElseIf Vehicle = TrackedVehicle8 Then
                        FuelFlag8 = value
                    ElseIf Vehicle = TrackedVehicle9 Then
                        FuelFlag9 = value
                    ElseIf Vehicle = TrackedVehicle10 Then
                        FuelFlag10 = value
                    ElseIf Vehicle = TrackedVehicle11 Then
                        FuelFlag11 = value
                    ElseIf Vehicle = TrackedVehicle12 Then
                        FuelFlag12 = value
                    ElseIf Vehicle = TrackedVehicle13 Then
                        FuelFlag13 = value
                    ElseIf Vehicle = TrackedVehicle14 Then
                        FuelFlag14 = value
                    ElseIf Vehicle = TrackedVehicle15 Then
                        FuelFlag15 = value
                    ElseIf Vehicle = TrackedVehicle16 Then
                        FuelFlag16 = value
                    ElseIf Vehicle = TrackedVehicle17 Then
                        FuelFlag17 = value
                    ElseIf Vehicle = TrackedVehicle18 Then
                        FuelFlag18 = value
                    ElseIf Vehicle = TrackedVehicle19 Then
                        FuelFlag19 = value
                    ElseIf Vehicle = TrackedVehicle20 Then
                        FuelFlag20 = value
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Maps a vehicle to its slot number, 1 to 20. 0 means no slot or not in SavedVehicles, so 0 is
    ''' the value to test before using the slot.
    ''' </summary>
    Public Property VehicleID(Vehicle As Vehicle) As Short
        Get
            ' VehicleID applies the same three gates as the five value properties. A nonzero
            ' result means reads and writes through SummaryECar, FuelLevelMax, Recharge,
            ' MethanolRecharge and FastCharge all reach slot fields for this vehicle.
            If SavedVehicles IsNot Nothing Then
                ' Because membership is tested first, a vehicle placed by the setter but not yet
                ' listed returns 0. For example, after VehicleID(v) = 4 with v unlisted this
                ' returns 0, and it returns 4 once v is in SavedVehicles.
                If SavedVehicles.Contains(Vehicle) Then
                    ' A vehicle in two slots reports the lower number, which is the same slot all
                    ' the other properties read and write.
                    If Vehicle = TrackedVehicle1 Then
                        ' The result is a Short. The values 1 to 20 fit easily, and 0 is the only
                        ' not-found value.
                        Return 1
                    ElseIf Vehicle = TrackedVehicle2 Then
                        Return 2
                    ElseIf Vehicle = TrackedVehicle3 Then
                        Return 3
                    ElseIf Vehicle = TrackedVehicle4 Then
                        Return 4
                    ElseIf Vehicle = TrackedVehicle5 Then
                        Return 5
                    ElseIf Vehicle = TrackedVehicle6 Then
                        Return 6
                    ElseIf Vehicle = TrackedVehicle7 Then
                        Return 7
                    ElseIf Vehicle = TrackedVehicle8 Then
                        Return 8
                    ElseIf Vehicle = TrackedVehicle9 Then
                        Return 9
                    ElseIf Vehicle = TrackedVehicle10 Then
                        Return 10
                    ElseIf Vehicle = TrackedVehicle11 Then
                        Return 11
                    ElseIf Vehicle = TrackedVehicle12 Then
                        Return 12
                    ElseIf Vehicle = TrackedVehicle13 Then
                        Return 13
                    ElseIf Vehicle = TrackedVehicle14 Then
                        Return 14
                    ElseIf Vehicle = TrackedVehicle15 Then
                        Return 15
                    ElseIf Vehicle = TrackedVehicle16 Then
                        Return 16
                    ElseIf Vehicle = TrackedVehicle17 Then
                        Return 17
                    ElseIf Vehicle = TrackedVehicle18 Then
                        Return 18
                    ElseIf Vehicle = TrackedVehicle19 Then
                        Return 19
                    ElseIf Vehicle = TrackedVehicle20 Then
                        ' 20 is the highest number this getter can return, since the slot fields
                        ' stop at TrackedVehicle20.
                        Return 20
                    Else
                        ' The vehicle is in SavedVehicles but in none of the twenty slots.
                        Return 0
                    End If
                Else
                    Return 0
                End If
            Else
                ' As in the value properties, a missing SavedVehicles list yields the not-found
                ' value rather than an exception.
                Return 0
            End If
        End Get
        Set(value As Short)
            ' Slots are assigned here without the SavedVehicles check every other setter applies,
            ' so a vehicle can hold a slot before it is in the list, and its values stay
            ' unreachable until it is added. Only 1 to 20 take effect; 0, negatives or 21 change
            ' nothing. The slot's fuel, charge, capacity and flags are not reset, so a vehicle
            ' placed in a reused slot starts with whatever the previous occupant left there.
            ' Moving a vehicle to a new slot does not clear its old one, and lookups then keep
            ' using the lower-numbered slot.
            If value = 1 Then TrackedVehicle1 = Vehicle
            ' Each If is tested on its own, not as ElseIf, but value can equal only one literal. A
            ' number from 1 to 20 therefore writes exactly one field, and every other number
            ' writes none.
            If value = 2 Then TrackedVehicle2 = Vehicle
            If value = 3 Then TrackedVehicle3 = Vehicle
            If value = 4 Then TrackedVehicle4 = Vehicle
            If value = 5 Then TrackedVehicle5 = Vehicle
            If value = 6 Then TrackedVehicle6 = Vehicle
            If value = 7 Then TrackedVehicle7 = Vehicle
            If value = 8 Then TrackedVehicle8 = Vehicle
            If value = 9 Then TrackedVehicle9 = Vehicle
            ' Assigning a vehicle to slot 10 overwrites whatever TrackedVehicle10 held. The
            ' previous occupant loses that slot, and its VehicleID falls to 0 unless another slot
            ' still refers to it.
            If value = 10 Then TrackedVehicle10 = Vehicle
            If value = 11 Then TrackedVehicle11 = Vehicle
            If value = 12 Then TrackedVehicle12 = Vehicle
            If value = 13 Then TrackedVehicle13 = Vehicle
            If value = 14 Then TrackedVehicle14 = Vehicle
            If value = 15 Then TrackedVehicle15 = Vehicle
            If value = 16 Then TrackedVehicle16 = Vehicle
            If value = 17 Then TrackedVehicle17 = Vehicle
            If value = 18 Then TrackedVehicle18 = Vehicle
            If value = 19 Then TrackedVehicle19 = Vehicle
            ' The field simply takes the argument. Passing Nothing with a number from 1 to 20
            ' stores Nothing in that slot, which is the only way this setter can empty a slot.
            If value = 20 Then TrackedVehicle20 = Vehicle
        End Set
    End Property

End Class
